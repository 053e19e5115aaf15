' Collects range filters for an inventory listing, turns them into a SQL condition string and
' opens the result in a Crystal Reports viewer. Typing is steered by per-box KeyPress handlers.
' These filter characters, move focus on Enter and open a lookup on the asterisk. KeyDown handlers
' add arrow-key navigation between the boxes. Clicking Mostrar runs three steps in order:
' Validaciones rejects inverted ranges, ArmarCondicion rebuilds the shared field condiciones, and
' bf sends that string with the boxes' display texts to informe.InfListadoInventario. Load and
' Closing round-trip window state and gradient colours through an XML file, and OnPaintBackground
' paints the form with those two colours.
Imports System.Drawing
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports LaMarvin.Windows.Forms
Imports System.Globalization

Namespace Stock
''' <summary>
''' Filter form for the inventory listing report. Each criterion is a desde/hasta pair. An empty end
''' leaves that side of the range open, and two empty ends add no condition. Window state and
''' gradient colours are read from ElriVo.xml beside the executable and written back to it.
''' </summary>
Partial Public Class InventarioListado
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilt from empty on each ArmarCondicion call and read only by bf. It holds zero or more
    ''' clauses, each starting with "AND " and ending with a space, so any mix of filters joins
    ''' without a separator check.
    ''' </summary>
    Dim condiciones As String = ""
    Dim canDecimales As Integer
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Together with fechahorahasta, holds a date box's text joined to its time picker's text.
    ''' ArmarCondicion fills each one only when its date box is non-empty, and Limpiar blanks both.
    ''' </summary>
    Dim fechahoradesde As String
    Dim fechahorahasta As String

    ''' <summary>
    ''' Pale green applied on GotFocus to mark the active box. colorpre is the standard text-box
    ''' background restored on LostFocus.
    ''' </summary>
    Dim colorFocus As Color = Color.FromArgb(192, 255, 192)
    Dim colorpre As Color = SystemColors.Window

    ''' <summary>
    ''' Refresh repaints the whole gradient with the new colours. The colour names are kept in
    ''' Color1 and Color2 so that _Closing can write them back to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor at the top-left corner to BottomRightColor at
    ''' the bottom-right, across the whole client area. LinearGradientBrush throws for a zero-width
    ''' or zero-height rectangle, as when the form is minimised. The empty Catch then skips painting
    ''' for that pass instead of failing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bkBrush As Brush

        Try
            bkBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(bkBrush, Me.ClientRectangle)

        Catch
        Finally
            ' bkBrush stays Nothing if the constructor threw, so this check keeps Dispose from
            ' being called on Nothing. Otherwise the GDI+ brush is released on every paint.
            If Not (bkBrush Is Nothing) Then

                bkBrush.Dispose()

            End If
        End Try


    End Sub

    ''' <summary>
    ''' The gradient spans the whole ClientRectangle, so a size change alters every pixel. Without a
    ''' full Refresh, only newly exposed areas would be repainted and the bands would no longer line
    ''' up.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads this form's window state and gradient colours from ElriVo.xml in the executable's
    ''' folder. Entries are matched by key. The form name holds the window state: "1" means
    ''' maximised and anything else means normal. The form name plus "Color1" or "Color2" holds a
    ''' colour. A missing file, or a missing configuration or Usuario element, raises an exception
    ''' here that Load does not catch.
    ''' </summary>
    Private Sub Configuraciones()

        ' The file path comes from the folder of the assembly holding this form, through Location,
        ' and not from the current working directory. TmpPath's first assignment is overwritten at
        ' once by the directory name.
        Dim EXE As Assembly = Assembly.GetExecutingAssembly
        Dim PathApp As String = EXE.Location
        Dim TmpPath = PathApp
        TmpPath = Path.GetDirectoryName(PathApp)

        Dim file As New FileInfo(TmpPath & "\ElriVo.xml")
        Dim xdoc As New XmlDocument
        xdoc.Load(file.FullName)

        Dim nodo As XmlNode

        ' The indexers pick the first child element with each name. Only children named "add" are
        ' examined, so comments, whitespace and other elements in Usuario are skipped.
        For Each nodo In xdoc("configuration")("Usuario")
            If nodo.Name = "add" Then

                ' The three key tests are independent, so one entry can match at most one of them.
                ' The form's Name is the prefix, which lets one file hold settings for many forms.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the current window state and colour names back into ElriVo.xml. Only existing "add"
    ''' entries are updated. A key missing from the file is never created, so that setting is not
    ''' kept. The whole file is reloaded and saved, so entries for other forms are written back as
    ''' read.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        Dim EXE As Assembly = Assembly.GetExecutingAssembly
        Dim PathApp As String = EXE.Location
        Dim TmpPath = PathApp
        TmpPath = Path.GetDirectoryName(PathApp)

        Dim file As New FileInfo(TmpPath & "\ElriVo.xml")
        Dim xdoc As New XmlDocument
        xdoc.Load(file.FullName)

        Dim nodo As XmlNode


        ' Only matching values are overwritten in the loaded document. Entries for other forms and
        ' any non-"add" nodes are saved unchanged.
        For Each nodo In xdoc("configuration")("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If


                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If

            End If
        Next

        ' Saving rewrites the whole file in place. It runs on every close, including a close made
        ' with Escape through Salir.
        xdoc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Escape (character 27) arrives. Texto attaches it to the form's
    ''' KeyPress, so it is not wired through a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Restores every criterion to its start state. Each text box is blanked, Fecha1 and Fecha2 are
    ''' set to today's short date, and Fecha3 and Fecha4 are left empty. A report run with no other
    ''' change is therefore limited to inventories dated today, with no recording-date filter.
    ''' </summary>
    Public Sub Limpiar()

        Me.txtdesdefamilia.Text = ""
        Me.txthastafamilia.Text = ""

        Me.txtdesdeproducto.Text = ""
        Me.txthastaproducto.Text = ""

        Fecha1.Text = ""
        Fecha2.Text = ""

        Fecha3.Text = ""
        Fecha4.Text = ""

        txtdesdelinea.Text = ""
        txthastalinea.Text = ""

        txtdesderubro.Text = ""
        txthastarubro.Text = ""

        txtdesdefamilia.Text = ""
        txthastafamilia.Text = ""

        txtdesdeapertura.Text = ""
        txthastaapertura.Text = ""

        txtdesdeinventario.Text = ""
        txthastainventario.Text = ""

        lbldesdefamilia.Text = ""
        lblhastafamilia.Text = ""

        lbldesdeproducto.Text = ""
        lblhastaproducto.Text = ""

        ' ResetText clears any masked or partial content before the date text is set. Fecha4 is
        ' only blanked through Text above.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        lbldesdelinea.Text = ""
        lblhastalinea.Text = ""

        lbldesderubro.Text = ""
        lblhastarubro.Text = ""

        ' The lookup handlers take a nonzero Campo_clave_tablas after Buscar_Tabla as a pick.
        ' Resetting it here means a value left from an earlier lookup is not mistaken for a new
        ' choice.
        Campo_clave_tablas = 0

        fechahoradesde = ""
        fechahorahasta = ""
        Fecha1.Focus()
    End Sub

    Public Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the defaults are in place before window state and
    ''' colours are applied. An exception from Configuraciones escapes this handler.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)

        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' All the code-box KeyPress handlers follow one pattern. k becomes 0 for any character missing
    ''' from Principal.StringCadena, and k = 0 sets Handled, which swallows the key. Enter moves
    ''' focus to the next box, and the asterisk opens a lookup instead of typing.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdefamilia.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        ' Enter and the asterisk only work if Principal.StringCadena contains them. Otherwise k is
        ' already 0 here, the Enter and 42 branches never run, and the key is simply dropped.
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txthastafamilia.Focus()
        End If
        ' Fires when the asterisk (42) is typed.
        If k = 42 Then
            ' The family table, description, key and number columns and a window title are passed,
            ' and the remaining arguments are left empty. The handler then reads
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The key goes to Tag, the number to Text and the description to the label.
            ' ArmarCondicion filters on Text, so the number is what reaches the query.
            If Campo_clave_tablas <> 0 Then
                txtdesdefamilia.Tag = Campo_clave_tablas
                txtdesdefamilia.Text = Campo_numero_tablas
                Me.lbldesdefamilia.Text = Campo_descripcion_tablas
            End If
            ' Clearing k marks the asterisk as handled, so the asterisk is never typed into the
            ' box.
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastafamilia.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txtdesderubro.Focus()
        End If
        If k = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txthastafamilia.Tag = Campo_clave_tablas
                txthastafamilia.Text = Campo_numero_tablas
                Me.lblhastafamilia.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdeproducto.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txthastaproducto.Focus()
        End If
        If k = 42 Then
            ' The product lookup passes two extra column and title pairs. One is the original
            ' code, and the other is the entry date converted with style 103 to day/month/year
            ' text.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtdesdeproducto.Tag = Campo_clave_tablas
                txtdesdeproducto.Text = Campo_numero_tablas
                lbldesdeproducto.Text = Campo_descripcion_tablas

            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastaproducto.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txtdesdefamilia.Focus()
        End If
        If k = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txthastaproducto.Tag = Campo_clave_tablas
                txthastaproducto.Text = Campo_numero_tablas
                lblhastaproducto.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2, and the asterisk passes the date box's own Mensaje text to Mensaje.
    ''' No character filtering is done here, unlike the code boxes.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then Me.Fecha2.Focus()
        If k = 42 Then
            Mensaje(Me.Fecha1.Mensaje, Nothing)
        End If
    End Sub


    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then Me.Fecha3.Focus()
        If k = 42 Then
            Mensaje(Me.Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesderubro.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txthastarubro.Focus()
        End If
        If k = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtdesderubro.Tag = Campo_clave_tablas
                txtdesderubro.Text = Campo_numero_tablas
                Me.lbldesderubro.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastarubro.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txtdesdelinea.Focus()
        End If
        If k = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txthastarubro.Tag = Campo_clave_tablas
                txthastarubro.Text = Campo_numero_tablas
                Me.lblhastarubro.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down arrow walks through the boxes in order: familia desde, familia hasta, rubro desde,
    ''' rubro hasta, linea desde, linea hasta, inventario desde, inventario hasta, apertura desde,
    ''' apertura hasta, Fecha1, Fecha2, Fecha3. Up arrow walks back. From familia desde, Up goes to
    ''' producto hasta. Handled stops the text box from also moving its caret.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdefamilia.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txthastaproducto.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txthastafamilia.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastafamilia.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtdesdefamilia.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtdesderubro.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdeproducto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from producto desde goes back to Fecha4, and Down from Fecha4 comes here. The
                ' producto pair therefore joins the recording-date end of the chain to the familia
                ' start.
                Me.Fecha4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txthastaproducto.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastaproducto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtdesdeproducto.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtdesdefamilia.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txthastaapertura.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesderubro.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txthastafamilia.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txthastarubro.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastarubro.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtdesderubro.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtdesdelinea.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The condition is rebuilt only after validation passes, so an inverted range leaves
    ''' condiciones unchanged and opens no report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() Then
            ArmarCondicion()
            bf(condiciones)
        End If

    End Sub


    ''' <summary>
    ''' Builds a new viewer and a new report object on every call. Each click of Mostrar therefore
    ''' opens a separate maximised viewer window.
    ''' </summary>
    Private Sub bf(ByVal wherecondition As String)

        Ver = New VerInformes
        reporte = New Reportes.infListadoiInventarios

        Dim fechadeText1 As String = ""

        ' A date box holding only its slashes counts as empty. Then an empty string is passed
        ' instead of the bare separators.
        If Fecha1.Text.Replace("/", "").Trim.Length > 0 Then
            fechadeText1 = Fecha1.Text
        End If

        Dim fechahastaText2 As String = ""

        If Fecha2.Text.Replace("/", "").Trim.Length > 0 Then
            fechahastaText2 = Fecha2.Text
        End If


        ' The where string goes in with the display texts of the dates, the description labels,
        ' the number boxes and the company code and description. The returned data becomes the
        ' report's data source.
        reporte.SetDataSource(informe.InfListadoInventario(wherecondition, fechadeText1, fechahastaText2, lbldesdeproducto.Text, lblhastaproducto.Text, lbldesdefamilia.Text, lblhastafamilia.Text, lbldesderubro.Text, lblhastarubro.Text, lbldesdelinea.Text, lblhastalinea.Text, Me.txtdesdeinventario.Text, Me.txthastainventario.Text, Me.txtdesdeapertura.Text, Me.txthastaapertura.Text, EmpCodigo, EmpDescripcion))

        ' Hides the group tree panel, so the report fills the viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized

        Ver.Show()


    End Sub

    ''' <summary>
    ''' Each criterion pair has three mutually exclusive cases: both ends set give &gt;= and &lt;=,
    ''' only desde gives &gt;=, and only hasta gives &lt;=. Code and date values are quoted and
    ''' cast, while inventory and opening numbers go in unquoted through NumeroSql. Text is trimmed
    ''' before use, so a box holding only spaces adds nothing.
    ''' </summary>
    Private Sub ArmarCondicion()


        condiciones = ""

        ' For example, desde "A01" with hasta empty skips this case and matches the next, which
        ' appends "AND F.NUMFAMILIA >= 'A01' ". Codes compare as strings in the query.
        If Me.txtdesdefamilia.Text.Trim.Length <> 0 And Me.txthastafamilia.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(Me.txtdesdefamilia.Text.Trim) & "' AND F.NUMFAMILIA <= '" & TextoSql(Me.txthastafamilia.Text.Trim) & "' "
        End If

        If Me.txtdesdefamilia.Text.Trim.Length <> 0 And Me.txthastafamilia.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(Me.txtdesdefamilia.Text.Trim) & "' "
        End If

        If Me.txtdesdefamilia.Text.Trim.Length = 0 And Me.txthastafamilia.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextoSql(Me.txthastafamilia.Text.Trim) & "' "
        End If

        If Me.txtdesdelinea.Text.Trim.Length <> 0 And Me.txthastalinea.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(Me.txtdesdelinea.Text.Trim) & "' AND L.NUMLINEA <= '" & TextoSql(Me.txthastalinea.Text.Trim) & "' "
        End If

        If Me.txtdesdelinea.Text.Trim.Length <> 0 And Me.txthastalinea.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(Me.txtdesdelinea.Text.Trim) & "' "
        End If

        If Me.txtdesdelinea.Text.Trim.Length = 0 And Me.txthastalinea.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(Me.txthastalinea.Text.Trim) & "' "
        End If

        If Me.txtdesderubro.Text.Trim.Length <> 0 And Me.txthastarubro.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(Me.txtdesderubro.Text.Trim) & "' AND R.NUMRUBRO <= '" & TextoSql(Me.txthastarubro.Text.Trim) & "' "
        End If

        If Me.txtdesderubro.Text.Trim.Length <> 0 And Me.txthastarubro.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(Me.txtdesderubro.Text.Trim) & "' "
        End If

        If Me.txtdesderubro.Text.Trim.Length = 0 And Me.txthastarubro.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextoSql(Me.txthastarubro.Text.Trim) & "' "
        End If

        If Me.txtdesdeproducto.Text.Trim.Length <> 0 And Me.txthastaproducto.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(Me.txtdesdeproducto.Text.Trim) & "' AND P.CODIGOBARRA <= '" & TextoSql(Me.txthastaproducto.Text.Trim) & "' "
        End If

        If Me.txtdesdeproducto.Text.Trim.Length <> 0 And Me.txthastaproducto.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(Me.txtdesdeproducto.Text.Trim) & "' "
        End If

        If Me.txtdesdeproducto.Text.Trim.Length = 0 And Me.txthastaproducto.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextoSql(Me.txthastaproducto.Text.Trim) & "' "
        End If

        ' Removing "/" before trimming makes a date box that shows only separators count as empty,
        ' matching the test in bf.
        If Me.Fecha1.Text.Replace("/", "").Trim.Length <> 0 And Me.Fecha2.Text.Replace("/", "").Trim.Length <> 0 Then
            ' Uses each box's FechaCadena, not its displayed Text, inside CAST AS DATETIME. The
            ' texts are still passed through TextoSql to double any quote.
            condiciones = condiciones & "AND I.FECHAINVENTARIO >= CAST('" & TextoSql(Fecha1.FechaCadena) & "' AS DATETIME) AND I.FECHAINVENTARIO <= CAST('" & TextoSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

        If Me.Fecha1.Text.Replace("/", "").Trim.Length <> 0 And Me.Fecha2.Text.Replace("/", "").Trim.Length = 0 Then
            condiciones = condiciones & "AND I.FECHAINVENTARIO >= CAST('" & TextoSql(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If

        If Me.Fecha1.Text.Replace("/", "").Trim.Length = 0 And Me.Fecha2.Text.Replace("/", "").Trim.Length <> 0 Then
            condiciones = condiciones & "AND I.FECHAINVENTARIO <= CAST('" & TextoSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

        ' Recording dates use fechahoradesde and fechahorahasta, joined here from Fecha3 or Fecha4
        ' and the matching picker's time.
        If Me.Fecha3.Text.Replace("/", "").Trim <> "" Then fechahoradesde = Me.Fecha3.Text + " " & dtpdesdegrabacion.Text
        ' The date text and the picker text are joined with one space. For example, a Fecha4 date
        ' followed by a picker showing a time becomes "date time", which is then cast to DATETIME.
        If Me.Fecha4.Text.Replace("/", "").Trim <> "" Then fechahorahasta = Me.Fecha4.Text + " " & dtphastagrabacion.Text
        ' The recording-date bounds filter ID.FECGRA, while the Fecha1 and Fecha2 bounds above
        ' filter I.FECHAINVENTARIO, so both filters can apply at once.
        If Me.Fecha3.Text.Replace("/", "").Trim.Length <> 0 And Me.Fecha4.Text.Replace("/", "").Trim.Length <> 0 Then
            condiciones = condiciones & "AND ID.FECGRA >= CAST('" & TextoSql(fechahoradesde) & "' AS DATETIME) AND ID.FECGRA <= CAST('" & TextoSql(fechahorahasta) & "' AS DATETIME) "
        End If

        If Me.Fecha3.Text.Replace("/", "").Trim.Length <> 0 And Me.Fecha4.Text.Replace("/", "").Trim.Length = 0 Then
            condiciones = condiciones & "AND ID.FECGRA >= CAST('" & TextoSql(fechahoradesde) & "' AS DATETIME) "
        End If

        If Me.Fecha3.Text.Replace("/", "").Trim.Length = 0 And Me.Fecha4.Text.Replace("/", "").Trim.Length <> 0 Then
            condiciones = condiciones & "AND ID.FECGRA <= CAST('" & TextoSql(fechahorahasta) & "' AS DATETIME) "
        End If

        ' Inventory numbers are compared numerically, matching the Val comparison in Validaciones.
        ' For example, a desde of "9" and a hasta of "12" give >= 9 AND <= 12.
        If Me.txtdesdeinventario.Text.Trim.Length <> 0 And Me.txthastainventario.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND I.NUMINVENTARIO >= " & NumeroSql(Me.txtdesdeinventario.Text.Trim) & " AND I.NUMINVENTARIO <= " & NumeroSql(Me.txthastainventario.Text.Trim) & " "
        End If

        If Me.txtdesdeinventario.Text.Trim.Length <> 0 And Me.txthastainventario.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND I.NUMINVENTARIO >= " & NumeroSql(Me.txtdesdeinventario.Text.Trim) & " "
        End If

        If Me.txtdesdeinventario.Text.Trim.Length = 0 And Me.txthastainventario.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND I.NUMINVENTARIO <= " & NumeroSql(Me.txthastainventario.Text.Trim) & " "
        End If

        If Me.txtdesdeapertura.Text.Trim.Length <> 0 And Me.txthastaapertura.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND AP.NUMAPERTURA >= " & NumeroSql(Me.txtdesdeapertura.Text.Trim) & " AND AP.NUMAPERTURA <= " & NumeroSql(Me.txthastaapertura.Text.Trim) & " "
        End If

        If Me.txtdesdeapertura.Text.Trim.Length <> 0 And Me.txthastaapertura.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND AP.NUMAPERTURA >= " & NumeroSql(Me.txtdesdeapertura.Text.Trim) & " "
        End If

        If Me.txtdesdeapertura.Text.Trim.Length = 0 And Me.txthastaapertura.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND AP.NUMAPERTURA <= " & NumeroSql(Me.txthastaapertura.Text.Trim) & " "
        End If

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value stays inside its SQL string literal. For example,
    ''' a'b becomes a''b.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Val reads the leading numeric part and ToString with the invariant culture writes a dot as
    ''' the decimal separator. For example, "12abc" gives "12", "3.5" gives "3.5", and text with no
    ''' leading digits gives "0".
    ''' </summary>
    Private Function NumeroSql(ByVal valor As String) As String
        Return Val(valor).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Checks only the pairs where both ends are filled. The first inverted pair shows a message,
    ''' focuses its desde box (Fecha2 for dates) and returns False. Code pairs are compared as
    ''' strings; the inventory and opening numbers as numbers, as the query does.
    ''' </summary>
    Function Validaciones() As Boolean

        If Me.txtdesdeproducto.Text.Trim.Length <> 0 And Me.txthastaproducto.Text.Trim.Length <> 0 Then

            ' This compares as text, the same way the query compares code columns. For example,
            ' desde "9" and hasta "10" count as inverted, because "9" sorts after "1".
            If Me.txtdesdeproducto.Text > Me.txthastaproducto.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.txtdesdeproducto.Focus()
                Return False
            End If

        End If

        If Me.txtdesdefamilia.Text.Trim.Length <> 0 And Me.txthastafamilia.Text.Trim.Length <> 0 Then

            If Me.txtdesdefamilia.Text > Me.txthastafamilia.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.txtdesdefamilia.Focus()
                Return False
            End If

        End If

        If Me.txtdesdelinea.Text.Trim.Length <> 0 And Me.txthastalinea.Text.Trim.Length <> 0 Then

            If Me.txtdesdelinea.Text > Me.txthastalinea.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.txtdesdelinea.Focus()
                Return False
            End If

        End If

        If Me.txtdesderubro.Text.Trim.Length <> 0 And Me.txthastarubro.Text.Trim.Length <> 0 Then

            If Me.txtdesderubro.Text > Me.txthastarubro.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.txtdesderubro.Focus()
                Return False
            End If

        End If

        If Me.txtdesdeinventario.Text.Trim.Length <> 0 And Me.txthastainventario.Text.Trim.Length <> 0 Then

            ' Val compares these pairs as numbers, so desde "9" and hasta "10" pass here, unlike
            ' the code boxes.
            If Val(Me.txtdesdeinventario.Text.Trim) > Val(Me.txthastainventario.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.txtdesdeinventario.Focus()
                Return False
            End If

        End If

        If Me.txtdesdeapertura.Text.Trim.Length <> 0 And Me.txthastaapertura.Text.Trim.Length <> 0 Then

            If Val(Me.txtdesdeapertura.Text.Trim) > Val(Me.txthastaapertura.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.txtdesdeapertura.Focus()
                Return False
            End If

        End If


        ' Among the dates, only Fecha1 and Fecha2 are compared here, using FechaDate. Focus goes
        ' to the hasta box Fecha2.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdefamilia.Validated
        ' Passes the box, its label, and the number column, table and description column, with
        ' EmpCodigo. The text returned by descripcion_rango is shown through Mensaje.
        Mensaje(funcion.descripcion_rango(txtdesdefamilia, lbldesdefamilia, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdeproducto.Validated
        Mensaje(funcion.descripcion_rango(txtdesdeproducto, lbldesdeproducto, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastaproducto.Validated
        Mensaje(funcion.descripcion_rango(txthastaproducto, lblhastaproducto, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub


    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Me.Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Me.Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesderubro.Validated
        Mensaje(funcion.descripcion_rango(txtdesderubro, lbldesderubro, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Takes the first row of table "Table" from the default record returned by
    ''' funcion.Predeterminado. It writes key, number and description into the rubro desde box and
    ''' its label, then calls DecimalMoneda and MonedaCotizacion.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' An empty result makes Rows(0) throw. The empty Catch swallows it, and the Finally
            ' check below reports the missing default.
            Me.txtdesderubro.Tag = dt.Rows(0)("CODMONEDA")
            Me.txtdesderubro.Text = dt.Rows(0)("NUMMONEDA")
            Me.lbldesderubro.Text = dt.Rows(0)("DESMONEDA")
            Me.DecimalMoneda()
            Me.MonedaCotizacion()
        Catch
        Finally
            ' The box still being empty after the Try means no default value was written, whether
            ' from an exception or an empty description.
            If Me.txtdesderubro.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()

    End Sub

    ''' <summary>
    ''' This box also runs the same lookup on Validated, so here descripcion_rango runs on every
    ''' text change, including the blanking done by Limpiar.
    ''' </summary>
    Private Sub txtdesdefamilia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdesdefamilia.TextChanged
        Mensaje(funcion.descripcion_rango(txtdesdefamilia, lbldesdefamilia, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub txtdesdelinea_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdelinea.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txthastarubro.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txthastalinea.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txthastalinea_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastalinea.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtdesdelinea.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtdesdeinventario.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtdesdeinventario_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdeinventario.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txthastalinea.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txthastainventario.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtdesdeapertura_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdeapertura.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txthastainventario.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txthastaapertura.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub txthastaapertura_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastaapertura.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtdesdeapertura.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the last number box leaves the code and number chain and moves to
                ' Fecha1, where the date part of the navigation begins.
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txthastainventario_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastainventario.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtdesdeinventario.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtdesdeapertura.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub DecimalMoneda()
    End Sub

    Private Sub fecha1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus

    End Sub

    Private Sub fecha1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.LostFocus

    End Sub

    ''' <summary>
    ''' Same filter, Enter and asterisk pattern as the family boxes, searching the LINEA table on
    ''' NUMLINEA.
    ''' </summary>
    Private Sub txtdesdelinea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdelinea.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txthastalinea.Focus()
        End If
        If k = 42 Then

            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtdesdelinea.Tag = Campo_clave_tablas
                txtdesdelinea.Text = Campo_numero_tablas
                Me.lbldesdelinea.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub txthastalinea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastalinea.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txtdesdeinventario.Focus()
        End If
        If k = 42 Then

            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txthastalinea.Tag = Campo_clave_tablas
                txthastalinea.Text = Campo_numero_tablas
                Me.lblhastalinea.Text = Campo_descripcion_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtdesdeinventario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdeinventario.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txthastainventario.Focus()
        End If
        If k = 42 Then

            ' The inventory lookup shows FECHAINVENTARIO as its description column. Only Tag and
            ' Text are filled, since these boxes have no description label.
            Buscar_Tabla("INVENTARIO", "FECHAINVENTARIO", "CODINVENTARIO", "NUMINVENTARIO", "Buscar Inventario", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtdesdeinventario.Tag = Campo_clave_tablas
                txtdesdeinventario.Text = Campo_numero_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txthastainventario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastainventario.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txtdesdeapertura.Focus()
        End If
        If k = 42 Then

            Buscar_Tabla("INVENTARIO", "FECHAINVENTARIO", "CODINVENTARIO", "NUMINVENTARIO", "Buscar Inventario", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txthastainventario.Tag = Campo_clave_tablas
                txthastainventario.Text = Campo_numero_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtdesdeapertura_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdeapertura.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then Me.txthastaapertura.Focus()
        End If
        If k = 42 Then

            ' The opening lookup shows FECHAINICIO as its description column and puts NUMAPERTURA
            ' into the box.
            Buscar_Tabla("APERTURACIERREINVENTARIOCAB", "FECHAINICIO", "CODINVENTARIOAPERTURA", "NUMAPERTURA", "Buscar Apertura", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtdesdeapertura.Tag = Campo_clave_tablas
                txtdesdeapertura.Text = Campo_numero_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txthastaapertura_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastaapertura.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            ' Enter on the last box moves to the Mostrar button, so a further Enter can run the
            ' report.
            If k = System.Windows.Forms.Keys.Enter Then Me.cmdMostrar.Focus()
        End If
        If k = 42 Then

            Buscar_Tabla("APERTURACIERREINVENTARIOCAB", "FECHAINICIO", "CODINVENTARIOAPERTURA", "NUMAPERTURA", "Buscar Apertura", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txthastaapertura.Tag = Campo_clave_tablas
                txthastaapertura.Text = Campo_numero_tablas
            End If
            k = 0
        End If
        If (k = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txthastafamilia_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastafamilia.Validated
        Mensaje(funcion.descripcion_rango(txthastafamilia, lblhastafamilia, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub txthastarubro_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastarubro.Validated
        Mensaje(funcion.descripcion_rango(txthastarubro, lblhastarubro, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub txtdesdelinea_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdelinea.Validated
        Mensaje(funcion.descripcion_rango(txtdesdelinea, lbldesdelinea, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub txthastalinea_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastalinea.Validated
        Mensaje(funcion.descripcion_rango(txthastalinea, lblhastalinea, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Limpiar runs again once the form is visible. Focus has no effect on a control that is not
    ''' yet shown, so this second call is the one whose Fecha1.Focus takes effect.
    ''' </summary>
    Private Sub InventarioListado_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Limpiar()
    End Sub

    ''' <summary>
    ''' These GotFocus and LostFocus pairs swap each box between colorFocus and colorpre, so the box
    ''' with the caret is always highlighted.
    ''' </summary>
    Public Sub fecha1GotFocus() Handles Fecha1.GotFocus
        Me.Fecha1.BackColor = colorFocus
    End Sub

    Public Sub fecha1LostFocus() Handles Fecha1.LostFocus
        Me.Fecha1.BackColor = colorpre
    End Sub
    Public Sub fecha2GotFocus() Handles Fecha2.GotFocus
        Me.Fecha2.BackColor = colorFocus
    End Sub
    Public Sub fecha3GotFocus() Handles Fecha3.GotFocus
        Me.Fecha3.BackColor = colorFocus
    End Sub
    Public Sub fecha3LostFocus() Handles Fecha3.LostFocus
        Me.Fecha3.BackColor = colorpre
    End Sub
    Public Sub fecha4GotFocus() Handles Fecha4.GotFocus
        Me.Fecha4.BackColor = colorFocus
    End Sub
    Public Sub fecha4LostFocus() Handles Fecha4.LostFocus
        Me.Fecha4.BackColor = colorpre
    End Sub
    Public Sub fecha2LostFocus() Handles Fecha2.LostFocus
        Me.Fecha2.BackColor = colorpre
    End Sub
    Public Sub txtdesdeproductoGotFocus() Handles txtdesdeproducto.GotFocus
        Me.txtdesdeproducto.BackColor = colorFocus
    End Sub

    Public Sub txtdesdeproductoLostFocus() Handles txtdesdeproducto.LostFocus
        Me.txtdesdeproducto.BackColor = colorpre
    End Sub

    Public Sub txthastaproductoGotFocus() Handles txthastaproducto.GotFocus
        Me.txthastaproducto.BackColor = colorFocus
    End Sub

    Public Sub txthastaproductoLostFocus() Handles txthastaproducto.LostFocus
        Me.txthastaproducto.BackColor = colorpre
    End Sub

    Public Sub txtdesdefamiliaGotFocus() Handles txtdesdefamilia.GotFocus
        Me.txtdesdefamilia.BackColor = colorFocus
    End Sub

    Public Sub txtdesdefamiliaLostFocus() Handles txtdesdefamilia.LostFocus
        Me.txtdesdefamilia.BackColor = colorpre
    End Sub

    Public Sub txthastafamiliaGotFocus() Handles txthastafamilia.GotFocus
        Me.txthastafamilia.BackColor = colorFocus
    End Sub

    Public Sub txthastafamiliaLostFocus() Handles txthastafamilia.LostFocus
        Me.txthastafamilia.BackColor = colorpre
    End Sub
    Public Sub txtdesderubroGotFocus() Handles txtdesderubro.GotFocus
        Me.txtdesderubro.BackColor = colorFocus
    End Sub
    Public Sub txtdesderubroLostFocus() Handles txtdesderubro.LostFocus
        Me.txtdesderubro.BackColor = colorpre
    End Sub
    Public Sub txthastarubroGotFocus() Handles txthastarubro.GotFocus
        Me.txthastarubro.BackColor = colorFocus
    End Sub
    Public Sub txthastarubroLostFocus() Handles txthastarubro.LostFocus
        Me.txthastarubro.BackColor = colorpre
    End Sub
    Public Sub txtdesdelineaGotFocus() Handles txtdesdelinea.GotFocus
        Me.txtdesdelinea.BackColor = colorFocus
    End Sub
    Public Sub txtdesdelineaLostFocus() Handles txtdesdelinea.LostFocus
        Me.txtdesdelinea.BackColor = colorpre
    End Sub
    Public Sub txthastalineaGotFocus() Handles txthastalinea.GotFocus
        Me.txthastalinea.BackColor = colorFocus
    End Sub
    Public Sub txthastalineaLostFocus() Handles txthastalinea.LostFocus
        Me.txthastalinea.BackColor = colorpre
    End Sub
    Public Sub txtdesdeinventarioGotFocus() Handles txtdesdeinventario.GotFocus
        Me.txtdesdeinventario.BackColor = colorFocus
    End Sub
    Public Sub txtdesdeinventarioLostFocus() Handles txtdesdeinventario.LostFocus
        Me.txtdesdeinventario.BackColor = colorpre
    End Sub
    Public Sub txthastainventarioGotFocus() Handles txthastainventario.GotFocus
        Me.txthastainventario.BackColor = colorFocus
    End Sub
    Public Sub txthastainventarioLostFocus() Handles txthastainventario.LostFocus
        Me.txthastainventario.BackColor = colorpre
    End Sub
    Public Sub txtdesdeaperturaGotFocus() Handles txtdesdeapertura.GotFocus
        Me.txtdesdeapertura.BackColor = colorFocus
    End Sub
    Public Sub txtdesdeaperturaLostFocus() Handles txtdesdeapertura.LostFocus
        Me.txtdesdeapertura.BackColor = colorpre
    End Sub
    Public Sub txthastaaperturaGotFocus() Handles txthastaapertura.GotFocus
        Me.txthastaapertura.BackColor = colorFocus
    End Sub
    Public Sub txthastaaperturaLostFocus() Handles txthastaapertura.LostFocus
        Me.txthastaapertura.BackColor = colorpre
    End Sub

    Public Sub cmdmostrarGotFocus() Handles cmdMostrar.GotFocus
        Me.cmdMostrar.BackColor = colorFocus
    End Sub

    Public Sub cmdmostrarLostFocus() Handles cmdMostrar.LostFocus
        ' Buttons go back to SystemColors.Control rather than colorpre, because their normal
        ' background is the control colour, not the text-box window colour.
        Me.cmdMostrar.BackColor = SystemColors.Control
    End Sub

    ''' <summary>
    ''' Up moves to Fecha2 and Down to Fecha4, and Handled stops the arrow from also moving the
    ''' caret.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Builds a "dd/MM/yyyy HH:mm:ss" date-time while digits are typed. The asterisk fills in the
    ''' current moment, and Enter pads a partial entry out to the full 19 characters before moving
    ''' to Fecha4.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim k As Short = Asc(e.KeyChar)

        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> "/"c AndAlso e.KeyChar <> ":"c AndAlso e.KeyChar <> " "c AndAlso e.KeyChar <> "*"c AndAlso Not Char.IsControl(e.KeyChar) Then
        End If


        ' The asterisk is consumed and replaced by the current local time in the full layout. The
        ' caret then goes to the end so that typing continues after it.
        If e.KeyChar = "*"c Then
            e.Handled = True
            Dim fechaahora = DateTime.Now
            Fecha3.Text = fechaahora.ToString("dd/MM/yyyy HH:mm:ss")
            Fecha3.SelectionStart = Fecha3.Text.Length
            Return
        End If

        ' Separators are placed by the current length. "/" goes at positions 2 and 5, a space at
        ' 10, and ":" at 13 and 16, which fits the 19-character layout. The < 19 guard stops input
        ' once the layout is full.
        If Char.IsDigit(e.KeyChar) AndAlso Fecha3.Text.Length < 19 Then
            Select Case Fecha3.Text.Length
                Case 2, 5
                    Fecha3.Text &= "/"
                Case 10
                    Fecha3.Text &= " " & e.KeyChar
                Case 11, 12, 14, 15, 17, 18
                    Fecha3.Text &= e.KeyChar
                Case 13, 16
                    Fecha3.Text &= ":" & e.KeyChar
            End Select
            Fecha3.SelectionStart = Fecha3.Text.Length
        End If

        If k = System.Windows.Forms.Keys.Enter Then


            ' A blank box is left empty and focus jumps to producto desde, which skips Fecha4. No
            ' recording-date lower bound then applies in ArmarCondicion.
            If String.IsNullOrWhiteSpace(Fecha3.Text) Then
                Fecha3.Text = String.Empty
                Me.txtdesdeproducto.Focus()
                Return
            End If

            Dim longitud = Fecha3.Text.Length
            Dim textoCompleto = Fecha3.Text

            ' Each case appends the whole missing tail, since Substring of length minus the same
            ' length is Substring(0). For example, a 13-character text (date, space, two hour
            ' digits) gets ":00:00", and a 10-character date alone gets " 00:00:00". Both end at
            ' 19 characters. Other lengths are left unchanged.
            Select Case longitud
                Case 18 : textoCompleto &= "0".Substring(textoCompleto.Length - 18)
                Case 17 : textoCompleto &= "00".Substring(textoCompleto.Length - 17)
                Case 16 : textoCompleto &= ":00".Substring(textoCompleto.Length - 16)
                Case 15 : textoCompleto &= "0:00".Substring(textoCompleto.Length - 15)
                Case 14 : textoCompleto &= "00:00".Substring(textoCompleto.Length - 14)
                Case 13 : textoCompleto &= ":00:00".Substring(textoCompleto.Length - 13)
                Case 12 : textoCompleto &= "0:00:00".Substring(textoCompleto.Length - 12)
                Case 11 : textoCompleto &= "00:00:00".Substring(textoCompleto.Length - 11)
                Case 10 : textoCompleto &= " 00:00:00".Substring(textoCompleto.Length - 10)
            End Select

            Fecha3.Text = textoCompleto
            Fecha3.SelectionStart = Fecha3.Text.Length
            Fecha4.Focus()
        End If
    End Sub

    Public Sub cmdlimpiarGotFocus() Handles cmdLimpiar.GotFocus
        Me.cmdLimpiar.BackColor = colorFocus
    End Sub

    Public Sub cmdlimpiarLostFocus() Handles cmdLimpiar.LostFocus
        Me.cmdLimpiar.BackColor = SystemColors.Control
    End Sub

    Private Sub fecha3GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.GotFocus

    End Sub
    Private Sub fecha3LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.LostFocus

    End Sub
    ''' <summary>
    ''' Enter moves on to the hasta time picker, whose text is joined to Fecha4 in ArmarCondicion.
    ''' The asterisk shows the box's Mensaje text.
    ''' </summary>
    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then Me.dtphastagrabacion.Focus()
        If k = 42 Then
            Mensaje(Me.Fecha4.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Down from Fecha4 goes to producto desde and Up goes back to Fecha3, closing the navigation
    ''' loop with the producto pair.
    ''' </summary>
    Private Sub fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtdesdeproducto.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Checks the whole text against the exact 19-character layout with the invariant culture. A
    ''' text that does not match is cleared and an invalid-date message is shown, so a partial value
    ''' does not reach ArmarCondicion from this box.
    ''' </summary>
    Private Sub Fecha3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim input = Fecha3.Text.Trim()
        Dim parsedDateTime As DateTime
        If Not DateTime.TryParseExact(input, "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDateTime) Then
            Fecha3.Text = String.Empty
            Mensaje("La fecha ingresada es invalida", Nothing)
        End If

    End Sub

    Private Sub fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub fecha2GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus

    End Sub

    Private Sub fecha2LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.LostFocus

    End Sub

    ''' <summary>
    ''' Enter moves to the desde time picker, so the recording lower bound is entered as date, then
    ''' time, then Fecha4.
    ''' </summary>
    Private Sub Fecha3_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then Me.dtpdesdegrabacion.Focus()
        If k = 42 Then
            Mensaje(Me.Fecha3.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Down goes to the desde time picker instead of Fecha4, following the same date-then-time
    ''' order as Enter.
    ''' </summary>
    Private Sub Fecha3_KeyDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.dtpdesdegrabacion.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub Fecha3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.Validated

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub
    ''' <summary>
    ''' Enter leaves the desde time picker for Fecha4, the recording upper date.
    ''' </summary>
    Private Sub dtpdesdegrabacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpdesdegrabacion.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then Me.Fecha4.Focus()
        If k = 42 Then
        End If
    End Sub
    ''' <summary>
    ''' Enter leaves the last recording-time field for producto desde, continuing the loop that
    ''' Fecha4's Down arrow also follows. The asterisk shows Fecha4's Mensaje text.
    ''' </summary>
    Private Sub dtphastagrabacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtphastagrabacion.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then Me.txtdesdeproducto.Focus()
        If k = 42 Then
            Mensaje(Me.Fecha4.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
    End Sub
End Class
End Namespace
