' Runs a Windows Forms filter screen for a sales report. The user fills from/to pairs for branch,
' seller, client, line, rubro, voucher type, sale number, sale date, bar code and client segment,
' and also picks a currency and a price type. Pressing "*" in a code box opens a lookup and copies
' the chosen key, number and description into the box's Tag, its Text and its label, using the
' shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values. On the show
' button, Validaciones checks the pairs, ArmarCondicion turns them into an AND-prefixed SQL
' fragment in condiciones and sets tipoventa, and only then does VerInforme run. Window state and
' the two gradient colors are read from ElriVo.xml on load and written back when the form closes.
Option Compare Text
Imports Funcion.Funcion
Imports BD.Seguridad
Imports Microsoft.Win32
Imports System.Xml
Imports TxtMoneda
Imports System.Data.SqlClient

Namespace stock
Partial Public Class RangoEntregaMercaDup
    Inherits System.Windows.Forms.Form
#Region "Inicio"
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Holds the WHERE fragments built by ArmarCondicion. It is reset to empty on every call, so it
    ''' reflects only the screen as it was at the last show click.
    ''' </summary>
    Dim condiciones As String = ""
    Dim recalcostopromedio As Boolean
    ''' <summary>
    ''' decimales is the DECIMALES column of the current currency. canDecimales is 0 for a currency
    ''' with no decimals and CANDECIMALESIMPORTE otherwise. DecimalMoneda sets both.
    ''' </summary>
    Dim decimales, canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dr As SqlDataReader
    Dim Color1, Color2 As String
    Dim mostrar As Boolean = True
    ''' <summary>
    ''' Text name of the chosen price type, set in ArmarCondicion in the same branch that adds the
    ''' TIPOPRECIO filter.
    ''' </summary>
    Dim tipoventa As String
#End Region

    ''' <summary>
    ''' Both color pickers share this handler. Refresh repaints the gradient straight away with the
    ''' new colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color1 and Color2 are assigned only here. These names are what the Closing handler
        ' writes back to ElriVo.xml.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the client area as a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimized. The empty Catch swallows that, so no background is painted in
            ' that case.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br is still Nothing if the brush constructor threw, so the Dispose call must be
            ' guarded.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' A full Refresh on resize redraws the gradient across the new client size. Without it, only
    ''' newly exposed strips would repaint, and the old and new gradients would show seams.
    ''' </summary>
    Private Sub RangoEntregaMerca_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the saved window state and gradient colors. Load calls this after Limpiar and
    ''' texto, so the saved settings are applied last.
    ''' </summary>
    Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fichero As String = assembly.Location
        Dim str As String = fichero
        str = System.IO.Path.GetDirectoryName(fichero)
        Dim fConfig As New System.IO.FileInfo(str & "\ElriVo.xml")
        Dim docXML As New XmlDocument
        Dim nodo As XmlNode
        docXML.Load(fConfig.FullName)
        ' Reads the add entries under configuration/Usuario in ElriVo.xml, next to the running
        ' assembly. The file and both elements must exist, since the Load handler does not catch a
        ' failure here.
        For Each nodo In docXML.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' The value "1" restores Maximized and any other value restores Normal, matching
                ' the "1"/"0" that the Closing handler writes.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMerca" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor1" Then
                    ' The stored value is a color name, which Color.FromName turns back into a
                    ' color. It comes from the Name that ColorChanged captured.
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and color names back into ElriVo.xml each time the form
    ''' closes, including a close by Escape through Salir. Only add entries whose key already exists
    ''' are changed; a key missing from the file is never created.
    ''' </summary>
    Private Sub RangoEntregaMerca_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fichero As String = assembly.Location
        Dim str As String = fichero
        str = System.IO.Path.GetDirectoryName(fichero)
        Dim fConfig As New System.IO.FileInfo(str & "\ElriVo.xml")
        Dim docXML As New XmlDocument
        Dim nodo As XmlNode
        docXML.Load(fConfig.FullName)
        For Each nodo In docXML.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMerca" Then
                    ' Maximized is stored as "1" and every other state as "0". A minimized window
                    ' is therefore restored as Normal next time.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, keeping every entry this loop did not touch.
        docXML.Save(fConfig.FullName)
    End Sub
    ''' <summary>
    ''' Applies font size and color to the direct child controls of elControl by their type name,
    ''' and hooks Escape handling on each child. Load calls it with the form itself.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sent As New Funcion.Funcion
        ' Each size is the TAMANO setting plus a quarter point. A TAMANO1 of 8 gives 8.25 points.
        ' TextBox, RadioButton, TxtConta, ComboBox and CheckBox use TamanoF1, Label and GroupBox
        ' use TamanoF2, and Button uses TamanoF3.
        Dim TamanoF1 As Single = CType(TAMANO1, Double) + 0.25
        Dim TamanoF2 As Single = CType(TAMANO2, Double) + 0.25
        Dim TamanoF3 As Single = CType(TAMANO3, Double) + 0.25
        Dim TamanoF4 As Single = CType(TAMANO4, Double) + 0.25
        Dim c As Control
        ' Only elControl.Controls is walked, with no recursion. Controls placed inside a GroupBox
        ' or panel are neither restyled nor hooked to Salir.
        For Each c In elControl.Controls
            ' Matching is on the exact runtime type name. A control of a derived class with a
            ' different name gets no styling, though it still gets the Salir handler below.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoF1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The foreground color comes from the red, green and blue parts of CONCOLOR1, each
                ' cast to Byte. A part above 255 would make the cast throw.
                c.ForeColor = Color.FromArgb(CType(sent.ColorRed(CONCOLOR1), Byte), CType(sent.ColorGreen(CONCOLOR1), Byte), CType(sent.ColorBlue(CONCOLOR1), Byte))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoF2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sent.ColorRed(CONCOLOR2), Byte), CType(sent.ColorGreen(CONCOLOR2), Byte), CType(sent.ColorBlue(CONCOLOR2), Byte))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoF1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sent.ColorRed(CONCOLOR4), Byte), CType(sent.ColorGreen(CONCOLOR4), Byte), CType(sent.ColorBlue(CONCOLOR4), Byte))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TamanoF3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(sent.ColorRed(CONCOLOR3), Byte), CType(sent.ColorGreen(CONCOLOR3), Byte), CType(sent.ColorBlue(CONCOLOR3), Byte))
            End If
            ' Runs for every direct child, whatever its type. Escape then closes the form from any
            ' of them.
            AddHandler c.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Closes the form on Escape (character code 27). Other keys pass through untouched, because
    ''' e.Handled is never set here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows a message in the WinPopup1 popup with auto-show, auto-hide and fade settings. Callers
    ''' pass the results of the Funcion helpers straight in, so the string "0" is treated as having
    ''' nothing to show.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
        Else
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Public Sub Limpiar()
        ' A Tag holds the key of a lookup result, and "0" stands for no key chosen.
        TextBox1.Text = "" : TextBox1.Tag = "0"
        TextBox14.Tag = "0"
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox3.Tag = "0"
        TextBox12.Tag = "0"
        TextBox4.Tag = "0"
        TextBox11.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox8.Text = ""
        TextBox16.Text = ""
        TextBox15.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label24.Text = ""
        Label28.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label5.Text = ""
        Label14.Text = ""
        Label3.Text = ""
        Label36.Text = ""
        Label38.Text = ""
        Label41.Text = ""
        Label42.Text = ""
        ' Clears the shared lookup key that the "*" handlers read after each search.
        Campo_clave_tablas = 0
        ' The to-date defaults to today while the from-date stays empty. ArmarCondicion then
        ' filters FECHAVENTA only with "<= today".
        TextBox13.Text = funFecha()
        TextBox1.Focus()
        ' Runs after TextBox13 has its date, because MonedaCotizacion uses TextBox13 as the date
        ' of the exchange rate it loads.
        MonedaPredeterminada()
        cargarcombo()
        RadioButton2.Checked = True
    End Sub
    ''' <summary>
    ''' Sets the captions of the range labels, the two checkboxes and the tooltips of the show and
    ''' clear buttons.
    ''' </summary>
    Public Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label17.Text = "Desde Rubro"
        Label26.Text = "Hasta Rubro"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label20.Text = "Desde Linea"
        Label25.Text = "Hasta Linea"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label33.Text = "Moneda"
        Label11.Text = "Cotización"
        Label39.Text = "Desde Segmento"
        Label40.Text = "Hasta Segmento"
        CheckBox3.Text = "Listar Todos"
        CheckBox1.Text = "&Recalcular Costo"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy from three separate Format calls joined with a literal
    ''' "/", so the separator never depends on regional settings. Day 5 of a month gives "05" as the
    ''' first part.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function
    ''' <summary>
    ''' Order matters here. Controls are styled and hooked first, Limpiar fills defaults, texto sets
    ''' captions, and Configuraciones applies the saved window state and colors last.
    ''' </summary>
    Private Sub RangoEntregaMerca_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        TextBox1.Focus()
        ' This loads the default currency and its rate again, after the load Limpiar already did,
        ' replacing the bindings set up then.
        MonedaPredeterminada()
    End Sub
    ''' <summary>
    ''' The item positions are fixed: ArmarCondicion maps index 0 to TIPOPRECIO 2, 1 to 1, 2 to 3
    ''' and 3 to the range 1 to 3. Reordering or inserting items changes which prices the report
    ''' filters.
    ''' </summary>
    Private Sub cargarcombo()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("DETALLE")
        ComboBox1.Items.Add("MAYORISTAS")
        ComboBox1.Items.Add("DISTRI-TIGRE")
        ComboBox1.Items.Add("TODOS")
        ComboBox1.SelectedIndex = 3
    End Sub
    ''' <summary>
    ''' Opens the BuscarCodigo dialog modally for one table. If the user confirms, the chosen key is
    ''' left in the shared Campo_clave_tablas; the TextBox20 and TextBox21 "*" handlers then read
    ''' it.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim BuscarCodigo As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Reset first, so a cancelled dialog leaves 0, which callers read as nothing chosen.
        Campo_clave_tablas = 0

        ' The table and column names go into the shared search settings before ShowDialog, so they
        ' are set while the dialog runs.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = DialogResult.OK Then
            Dim res As parametros
            ' ResultadoBusqueda is read only when the dialog closed with OK.
            res = BuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        ' A form shown with ShowDialog is only hidden when it closes, so it must be disposed
        ' explicitly.
        BuscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Trims the value and doubles each single quote, so it stays one SQL string literal: "12'A"
    ''' becomes "12''A".
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True when the range is reversed. If both ends are numeric they are compared with
    ''' Val; otherwise they are compared as text under Option Compare Text, which ignores case. With
    ''' "A9" and "A10" the text compare finds "A9" greater, so the pair is rejected.
    ''' </summary>
    Private Function DesdeMayorQueHasta(ByVal desde As String, ByVal hasta As String) As Boolean
        If IsNumeric(desde) And IsNumeric(hasta) Then Return Val(desde) > Val(hasta)
        Return desde > hasta
    End Function

    ''' <summary>
    ''' Turns the filter boxes into SQL fragments, each starting with " AND", so the result can only
    ''' follow an existing condition. For each pair, two values give BETWEEN, only the to-value
    ''' gives "&lt;=", only the from-value gives "&gt;=", and two empty boxes add nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            ' Example: TextBox1 "2" and TextBox14 empty add " AND S.NUMSUCURSAL >='2'". All values
            ' are quoted as strings, whatever the column type.
            If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length > 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL BETWEEN '" & SinComillas(TextBox1.Text) & "' AND '" & SinComillas(TextBox14.Text) & "'"
            If TextBox1.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length > 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL <='" & SinComillas(TextBox14.Text) & "'"
            If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length = 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL >='" & SinComillas(TextBox1.Text) & "'"

            If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then condiciones = condiciones & " AND VN.NUMVENDEDOR BETWEEN '" & SinComillas(TextBox7.Text) & "' AND '" & SinComillas(TextBox10.Text) & "'"
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then condiciones = condiciones & " AND  VN.NUMVENDEDOR <='" & SinComillas(TextBox10.Text) & "'"
            If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then condiciones = condiciones & " AND VN.NUMVENDEDOR >='" & SinComillas(TextBox7.Text) & "'"


            If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then condiciones = condiciones & " AND C.NUMCLIENTE BETWEEN '" & SinComillas(TextBox6.Text) & "' AND '" & SinComillas(TextBox5.Text) & "'"
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length > 0 Then condiciones = condiciones & " AND  C.NUMCLIENTE <='" & SinComillas(TextBox5.Text) & "'"
            If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length = 0 Then condiciones = condiciones & " AND  C.NUMCLIENTE >='" & SinComillas(TextBox6.Text) & "'"


            If TextBox3.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then condiciones = condiciones & " AND L.NUMLINEA BETWEEN '" & SinComillas(TextBox3.Text) & "' AND '" & SinComillas(TextBox12.Text) & "'"
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length > 0 Then condiciones = condiciones & " AND L.NUMLINEA <='" & SinComillas(TextBox12.Text) & "'"
            If TextBox3.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length = 0 Then condiciones = condiciones & " AND L.NUMLINEA >='" & SinComillas(TextBox3.Text) & "'"


            If TextBox4.Text.Trim.Length > 0 And TextBox11.Text.Trim.Length > 0 Then condiciones = condiciones & " AND R.NUMRUBRO BETWEEN '" & SinComillas(TextBox4.Text) & "' AND '" & SinComillas(TextBox11.Text) & "'"
            If TextBox4.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length > 0 Then condiciones = condiciones & " AND R.NUMRUBRO <='" & SinComillas(TextBox11.Text) & "'"
            If TextBox4.Text.Trim.Length > 0 And TextBox11.Text.Trim.Length = 0 Then condiciones = condiciones & " AND R.NUMRUBRO >='" & SinComillas(TextBox4.Text) & "'"

            If TextBox9.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO BETWEEN '" & SinComillas(TextBox9.Text) & "' AND '" & SinComillas(TextBox8.Text) & "'"
            If TextBox9.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <='" & SinComillas(TextBox8.Text) & "'"
            If TextBox9.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >='" & SinComillas(TextBox9.Text) & "'"


            If TextBox16.Text.Trim.Length > 0 And TextBox15.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.NUMVENTA BETWEEN '" & SinComillas(TextBox16.Text) & "' AND '" & SinComillas(TextBox15.Text) & "'"
            If TextBox16.Text.Trim.Length = 0 And TextBox15.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.NUMVENTA <='" & SinComillas(TextBox15.Text) & "'"
            If TextBox16.Text.Trim.Length > 0 And TextBox15.Text.Trim.Length = 0 Then condiciones = condiciones & " AND V.NUMVENTA >='" & SinComillas(TextBox16.Text) & "'"
            ' The segment pair uses ">=" with "<=" instead of BETWEEN, which selects the same
            ' rows. These fragments start with "AND" and no leading space.
            If TextBox20.Text.Trim.Length <> 0 And TextBox21.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & SinComillas(TextBox20.Text) & "' AND RP.NUMRUBROCLIENTE <= '" & SinComillas(TextBox21.Text) & "' "
            If TextBox20.Text.Trim.Length <> 0 And TextBox21.Text.Trim.Length = 0 Then condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & SinComillas(TextBox20.Text) & "' "
            If TextBox20.Text.Trim.Length = 0 And TextBox21.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND RP.NUMRUBROCLIENTE <= '" & SinComillas(TextBox21.Text) & "' "
            ' Dates go in as text in the dd/MM/yyyy form typed on screen. SQL Server reads them
            ' under its own date format setting when it casts them to DATETIME.
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & SinComillas(TextBox2.Text) & "' AS DATETIME) AND CAST('" & SinComillas(TextBox13.Text) & "'AS DATETIME)"
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.FECHAVENTA <=CAST('" & SinComillas(TextBox13.Text) & "'AS DATETIME)"
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length = 0 Then condiciones = condiciones & " AND V.FECHAVENTA >=CAST('" & SinComillas(TextBox2.Text) & "'AS DATETIME)"
        End If


        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then condiciones = condiciones & " AND P.CODIGOBARRA >= '" & SinComillas(TextBox18.Text) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox19.Text) & "' "
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length = 0 Then condiciones = condiciones & " AND P.CODIGOBARRA >= '" & SinComillas(TextBox18.Text) & "' "
        If TextBox18.Text.Trim.Length = 0 And TextBox19.Text.Trim.Length <> 0 Then condiciones = condiciones & " AND P.CODIGOBARRA <= '" & SinComillas(TextBox19.Text) & "' "

        ' The price type is put in front of the other fragments. Example: index 1 with only
        ' TextBox1 = "2" gives " AND V.TIPOPRECIO = 1 AND S.NUMSUCURSAL >='2'". If no item is
        ' selected, no case matches, and neither the prefix nor tipoventa is set.
        Select Case ComboBox1.SelectedIndex
            Case 3
                condiciones = " AND V.TIPOPRECIO BETWEEN 1 AND 3" & condiciones
                tipoventa = "TODOS"

            Case 2
                condiciones = " AND V.TIPOPRECIO = 3" & condiciones
                tipoventa = "DISTRI- TIGRE"

            Case 0
                condiciones = " AND V.TIPOPRECIO = 2" & condiciones
                tipoventa = "DETALLES"

            Case 1
                condiciones = " AND V.TIPOPRECIO = 1" & condiciones
                tipoventa = "MAYORISTAS"

        End Select
    End Sub


    ''' <summary>
    ''' Enter moves to the to-branch box. "*" opens the branch lookup, and a chosen row fills the
    ''' Tag with the key, the Text with the number and Label2 with the description. Setting keyAscii
    ''' to 0 marks the key handled, so the "*" is never typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox14.Focus()
        If keyAscii = 42 Then
            ' The table, description column, key column and number column come in the same order
            ' as in buscar_tabla. The results are read back from the shared Campo_ values.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the lookup was closed with nothing chosen, so the box keeps its
            ' earlier value.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as the from-branch box, for the to-branch. Enter moves to the from-seller box and the
    ''' description goes to Label9.
    ''' </summary>
    Private Sub TextBox14_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox7.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Filters keystrokes for the from-date. Only "/", digits, backspace, Enter, space and "*" get
    ''' through, and every other key is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim Cfechas As Object
        Cfechas = "/0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        If InStr(Cfechas, Chr(keyAscii), CompareMethod.Text) = 0 Then
            keyAscii = 0
        Else
            ' When a digit is typed with 2 or 5 characters already present, a "/" is appended
            ' first. Typing "1", "2", "3" gives "12/3". AppendText always adds at the end of the
            ' text, wherever the caret is.
            If keyAscii >= 48 And keyAscii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then TextBox2.AppendText("/")
            If keyAscii = 13 Then TextBox13.Focus()
            ' "*" fills in today's date and is not typed itself.
            If keyAscii = 42 Then TextBox2.Text = funFecha() : keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter as the from-date, without the space character. Enter moves to the currency box,
    ''' and "*" gives today.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim Cfechas As Object
        Cfechas = "/0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(Cfechas, Chr(keyAscii), CompareMethod.Text) = 0 Then keyAscii = 0
        If keyAscii >= 48 And keyAscii <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then TextBox13.AppendText("/")
        If keyAscii = 13 Then TextBox17.Focus()
        If keyAscii = 42 Then TextBox13.Text = funFecha() : keyAscii = 0
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move around one ring: 1, 14, 7, 10, 6, 5, 3, 12, 4, 11, 9, 8, 16, 15,
    ''' 2, 13, 17, TxtMoneda1, 18, 19, 20, 21, and back to 1. Each KeyDown handler below moves one
    ''' step in this ring, so adding a field means relinking both of its neighbours.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then TextBox21.Focus()
        If e.KeyCode = Keys.Down Then TextBox14.Focus()
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        If e.KeyCode = Keys.Up Then TextBox1.Focus()
        If e.KeyCode = Keys.Down Then TextBox7.Focus()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then TextBox15.Focus()
        If e.KeyCode = Keys.Down Then TextBox13.Focus()
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        If e.KeyCode = Keys.Up Then TextBox2.Focus()
        If e.KeyCode = Keys.Down Then TextBox17.Focus()
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then TextBox5.Focus()
        If e.KeyCode = Keys.Down Then TextBox12.Focus()
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        If e.KeyCode = Keys.Up Then TextBox3.Focus()
        If e.KeyCode = Keys.Down Then TextBox4.Focus()
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then TextBox12.Focus()
        If e.KeyCode = Keys.Down Then TextBox11.Focus()
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        If e.KeyCode = Keys.Up Then TextBox4.Focus()
        If e.KeyCode = Keys.Down Then TextBox9.Focus()
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then TextBox14.Focus()
        If e.KeyCode = Keys.Down Then TextBox10.Focus()
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        If e.KeyCode = Keys.Up Then TextBox7.Focus()
        If e.KeyCode = Keys.Down Then TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' The number, its column, table and description column and the label all go to
    ''' descripcion_rango. Whatever message it returns is shown through Mensaje. An empty box just
    ''' clears the label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Else
            Label2.Text = ""
        End If
    End Sub
    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox14, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Else
            Label9.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Writes the parsed date back into the box, which normalizes what was typed. If CDate fails,
    ''' on either this box or the to-date, the Catch shows the invalid-date message and returns
    ''' focus to this box.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    ' If the to-date is earlier, a warning is shown and focus returns here, but
                    ' the value is kept. Validaciones rejects the pair again at show time.
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        TextBox2.Focus()
                    End If
                End If


            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally

            End Try
        End If

    End Sub
    ''' <summary>
    ''' The to-date can never stay empty: leaving it blank refills today. An unreadable date is
    ''' cleared and gets focus back, and it becomes today if left empty again.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If Not IsDate(TextBox13.Text) Then
                Mensaje("Fecha no valida...")
                TextBox13.Text = ""
                TextBox13.Focus()
            End If
        Else
            TextBox13.Text = funFecha()
        End If
    End Sub
    ''' <summary>
    ''' Same description lookup for the from-line, filling Label4 from the LINEA table.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Else
            Label4.Text = ""
        End If
    End Sub
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Else
            Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same description lookup for the from-rubro, filling Label5 from the RUBRO table.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Else
            Label5.Text = ""
        End If
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox11, Label13, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Else
            Label13.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Same description lookup for the from-seller, filling Label6 from the VENDEDOR table.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Else
            Label6.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Up Then TextBox13.Focus()
        If e.KeyCode = Keys.Down Then
        End If
    End Sub

    ''' <summary>
    ''' The "*" lookup on the LINEA table for the from-line. Enter moves to the to-line.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox12.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox4.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The "*" lookup on the RUBRO table for the from-rubro. Enter moves to the to-rubro.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox11.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox9.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The "*" lookup on the VENDEDOR table for the from-seller. Enter moves to the to-seller.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox10.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox6.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub



    Private Sub TextBox6_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Up Then TextBox10.Focus()
        If e.KeyCode = Keys.Down Then TextBox5.Focus()
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then TextBox6.Focus()
        If e.KeyCode = Keys.Down Then TextBox3.Focus()
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then TextBox11.Focus()
        If e.KeyCode = Keys.Down Then TextBox8.Focus()
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then TextBox9.Focus()
        If e.KeyCode = Keys.Down Then TextBox16.Focus()
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        If e.KeyCode = Keys.Up Then TextBox8.Focus()
        If e.KeyCode = Keys.Down Then TextBox15.Focus()
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        If e.KeyCode = Keys.Up Then TextBox16.Focus()
        If e.KeyCode = Keys.Down Then TextBox2.Focus()
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        If e.KeyCode = Keys.Up Then TextBox19.Focus()
        If e.KeyCode = Keys.Down Then TextBox21.Focus()
    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        If e.KeyCode = Keys.Up Then TextBox20.Focus()
        If e.KeyCode = Keys.Down Then TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The client lookup shows surname and name joined by a comma as its description column. The
    ''' number goes into the box and the joined name into Label16.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox5.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox3.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The "*" lookup on the TIPOCOMPROBANTE table for the from voucher type. Enter moves to the to
    ''' voucher type.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox8.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox16.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The sale lookup passes the sale number as its description column and the date formatted with
    ''' style 103 (dd/mm/yyyy) as its number column. The results are therefore swapped on purpose:
    ''' the box gets Campo_descripcion_tablas (the sale number) and Label31 gets Campo_numero_tablas
    ''' (the date).
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox15.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENTAS", "RTRIM(NUMVENTA)", "CODVENTA", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "Venta", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_descripcion_tablas
                Label31.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox2.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENTAS", "RTRIM(NUMVENTA)", "CODVENTA", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "Venta", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_descripcion_tablas
                Label32.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses buscar_tabla instead of Buscar_Tabla_Ultimo. After a pick, the box's Text is bound to
    ''' the NUMCODIGO column that DsRecorrerTabla returns for the chosen key, and the description is
    ''' fetched separately. The "*" is always marked handled here, whether or not a row was picked.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim ds As DataSet
        If keyAscii = 13 Then TextBox21.Focus()
        If keyAscii = 42 Then
            ds = New DataSet
            buscar_tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", 1)
            If Not Campo_clave_tablas = 0 Then
                TextBox20.DataBindings.Clear()
                ds.Dispose() : ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
                ' Bindings are cleared just above, because binding Text a second time would throw.
                ' The bound value is the segment number ArmarCondicion later filters on.
                TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                Label41.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
                ' Descripcion_Tabla yields "0" when no description is found, and the label shows
                ' blank in that case.
                If Label41.Text = "0" Then Label41.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as the from-segment box for the to-segment, except that Enter moves to the show button.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim ds As DataSet
        If keyAscii = 13 Then cmdMostrar.Focus()
        If keyAscii = 42 Then
            ds = New DataSet
            buscar_tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", 1)
            If Not Campo_clave_tablas = 0 Then
                TextBox21.DataBindings.Clear()
                ds.Dispose() : ds.Clear()
                ds = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
                TextBox21.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                Label42.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
                If Label42.Text = "0" Then Label42.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Three helper results go to Mensaje in turn: the description for Label16, the client code
    ''' lookup and the from/to check against TextBox5. Each result of "0" shows nothing.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label16, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox6, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox6, TextBox5))
        End If
        If TextBox6.Text.Length = 0 Then Label16.Text = ""
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label18, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
        Else
            Label18.Text = ""
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox9, Label24, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Else
            Label24.Text = ""
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox8, Label28, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Else
            Label28.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The label shows the sale date in dd/mm/yyyy (style 103) for the typed sale number.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox16, Label31, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", EmpCodigo))
        Else
            Label31.Text = ""
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox15, Label32, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", EmpCodigo))
        Else
            Label32.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Validar_Tabla returns the currency key for the typed number, with 0 meaning unknown. An
    ''' unknown number shows a warning and puts back the default currency. A known one fills the
    ''' description and loads that currency's rate.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Moneda no esta definida")
                MonedaPredeterminada()
            Else
                Label3.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)
                ' The rate depends on the Tag just set, so it must be loaded after Validar_Tabla,
                ' not before.
                MonedaCotizacion()
                If Label3.Text = "0" Then Label3.Text = ""
            End If
        Else
            MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' Loads the selling rate of the currency in TextBox17.Tag for the date in TextBox13 (the
    ''' to-date) into TxtMoneda1, then refreshes the decimal settings.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim dataset As New DataSet

        Try
            dataset = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, TextBox13.Text)

            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding pushes the first row's Cotizacion1Venta into the Text. Clearing
            ' it at once keeps that value but detaches the box, so later edits are not written
            ' back into the dataset.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dataset, "Table.Cotizacion1Venta"))

            TxtMoneda1.DataBindings.Clear()
            ' Turning the text into a Decimal throws when no rate row came back and the text is
            ' empty. The Catch then shows the error box, and the Finally adds the no-rate popup.
            Dim CotizacionX As Decimal = TxtMoneda1.Text

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            DecimalMoneda()
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' This runs on both success and failure, so an empty rate always produces the no-rate
            ' message for the to-date.
            If TxtMoneda1.Text.Length() = 0 Then Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Binds the default currency's number, key and description from the Predeterminado helper into
    ''' TextBox17 and Label3, then loads its rate. Any exception is swallowed, and the Finally
    ''' reports a missing default only through an empty TextBox17.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim dataset As New DataSet
        Try
            dataset = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings must be removed before adding new ones, because binding the same
            ' property twice throws.
            TextBox17.DataBindings.Clear()
            Label3.DataBindings.Clear()
            Label3.DataBindings.Add(New Binding("Text", dataset, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Text", dataset, "Table.NUMMONEDA"))
            ' The Tag receives the CODMONEDA key that MonedaCotizacion and the rest of the screen
            ' use as the currency key.
            TextBox17.DataBindings.Add(New Binding("Tag", dataset, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch
        Finally
            If TextBox17.Text = "" Then Mensaje("No existe una moneda predeterminada, por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the DECIMALES column of the currency number in TextBox17. A currency with 0 decimals
    ''' gets canDecimales 0; any other value gets the CANDECIMALESIMPORTE setting, whatever
    ''' DECIMALES holds.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = CType(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True), Integer)
        If decimales = 0 Then
            canDecimales = 0
        Else : canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If

    End Sub

    ''' <summary>
    ''' The "*" currency lookup fills the Tag, number and description but does not load the rate
    ''' here. The rate is refreshed when the box is validated on leaving it.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TxtMoneda1.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        If e.KeyCode = Keys.Up Then TextBox13.Focus()
        If e.KeyCode = Keys.Down Then TxtMoneda1.Focus()
    End Sub
    ''' <summary>
    ''' Enter moves from the rate box to the from bar code box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox18.Focus()
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then TextBox17.Focus()
        If e.KeyCode = Keys.Down Then TextBox18.Focus()
    End Sub

  
    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Checks first and builds the filter only if the checks pass. condiciones and tipoventa are
    ''' rebuilt immediately before VerInforme, so they match the screen at the moment of the click.
    ''' </summary>
    Private Sub cmdMostrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            VerInforme()
        End If
    End Sub
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length > 0 Then
            ' Numeric codes compare as numbers, others as strings, and case is ignored under
            ' Option Compare Text. So "9" to "10" is accepted.
            If DesdeMayorQueHasta(TextBox1.Text, TextBox14.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then
            If DesdeMayorQueHasta(TextBox7.Text, TextBox10.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then
            If DesdeMayorQueHasta(TextBox6.Text, TextBox5.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then
            If DesdeMayorQueHasta(TextBox3.Text, TextBox12.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox4.Text.Trim.Length > 0 And TextBox11.Text.Trim.Length > 0 Then
            If DesdeMayorQueHasta(TextBox4.Text, TextBox11.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
            ' Voucher types compare as plain text, so "9" to "10" is rejected here because "9"
            ' sorts after "10".
            If TextBox9.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox16.Text.Trim.Length > 0 And TextBox15.Text.Trim.Length > 0 Then
            If TextBox16.Text > TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        ' The segment pair compares as numbers when both are numeric, so 9 to 10 passes here.
        ' Tipo comprobante and nro comprobante still compare as text.
        If TextBox20.Text.Trim.Length <> 0 And TextBox21.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox20.Text) And IsNumeric(TextBox21.Text) Then
                If Val(TextBox20.Text) > Val(TextBox21.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox21.Focus()
                    Return False
                End If
            Else
                If TextBox20.Text > TextBox21.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox21.Focus()
                    Return False
                End If
            End If
        End If
        ' Dates CDate cannot read show a message and stop here.
        If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then
            ' IsDate is checked first so that the CDate calls below cannot throw on text that is
            ' not a date.
            If Not IsDate(TextBox2.Text) Or Not IsDate(TextBox13.Text) Then
                Mensaje("Por favor ingrese una fecha válida")
                Return False
            End If
            If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Unlike the other boxes, both helpers run even when the box is empty. The range check gets
    ''' both bar code boxes, so it runs again from either side.
    ''' </summary>
    Private Sub TextBoX18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox18, Label36, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox18, TextBox19))
    End Sub

    ''' <summary>
    ''' Mirror of the from bar code handler for the to-side, filling Label38 and re-checking the
    ''' pair.
    ''' </summary>
    Private Sub TextBoX19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox19, Label38, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox18, TextBox19))
    End Sub

    ''' <summary>
    ''' The Tag gets whatever Validar_Tabla returns for the typed segment number. The description
    ''' decides the message: "0" means the code was not found, so the label is blanked and a warning
    ''' shown.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If TextBox20.Text.Trim.Length > 0 Then
            TextBox20.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox20.Text, EmpCodigo, True)
            Label41.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox20.Text, EmpCodigo, True)
            If Label41.Text = "0" Then
                Mensaje("Codigo no existe")
                Label41.Text = ""
            End If
        Else
            Label41.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same as the from-segment check for the to-segment, using Label42.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            TextBox21.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox21.Text, EmpCodigo, True)
            Label42.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox21.Text, EmpCodigo, True)
            If Label42.Text = "0" Then
                Mensaje("Codigo no existe")
                Label42.Text = ""
            End If
        Else
            Label42.Text = ""
        End If
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        If e.KeyCode = Keys.Up Then TxtMoneda1.Focus()
        If e.KeyCode = Keys.Down Then TextBox19.Focus()
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        If e.KeyCode = Keys.Up Then TextBox18.Focus()
        If e.KeyCode = Keys.Down Then TextBox20.Focus()
    End Sub

    ''' <summary>
    ''' The product lookup uses CODIGOBARRA as its number column. The box therefore receives the bar
    ''' code that ArmarCondicion compares against P.CODIGOBARRA.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox19.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then TextBox20.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label38.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
End Namespace
