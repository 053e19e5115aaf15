' A Windows Forms filter screen for a grouped report of pending invoices, limited by a customer
' RUC range and a movement-date range. On load it sets captions, clears the inputs, and restores
' the window state and gradient colours from ElriVo.xml, which it writes back on close. Both
' buttons run Validaciones, then ArmarCondicion, which stores an SQL fragment in condicion.
' Mostrar shows the report from informe.infRangoFacPendientesGrupal in a Crystal Reports viewer,
' while Imprimir exports the same report to a PDF file. The keyboard handlers move focus between
' the four inputs, and '*' opens a customer lookup.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports LaMarvin.Windows.Forms
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class RangoFacPendientesGrupal
    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim tipo As Integer
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on every button press, and read by both report
    ''' methods, so ArmarCondicion must run first.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort text passed to the report query; both report methods set it to an empty string before
    ''' the call.
    ''' </summary>
    Dim orden As String
    Dim Color1 As String
    Dim Color2 As String

    Dim libroCompras As New LibroComprasR90

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        'Redibuje el Fondo cada que se llama al evento ColorChanged
        Me.Refresh()
        ' Color1 and Color2 are set only here, when either colour changes; _Closing
        ' writes them back as they stand. Name gives a known-colour name such as "Control" that
        ' Color.FromName can read back.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour over the
    ''' whole client area, in place of the default background. Any exception is swallowed, so a
    ''' failed brush (for example on a zero-sized client rectangle) leaves the background unpainted
    ''' instead of crashing the paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Try
            Using b As Brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)


                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            End Using
        Catch
        End Try

    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Redibuja el Fondo cuando cambia el Tamaño de la Ventana
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the running assembly. Under configuration/Usuario, the add entry
    ''' keyed by the form name holds "1" for maximized (anything else means normal), and the keys
    ''' with Color1 and Color2 appended hold the two gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAssem As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim RutaAccess As String = miAssem.Location
        Dim NameFileXML As String = RutaAccess
        NameFileXML = Path.GetDirectoryName(RutaAccess)
        Dim myFile As New FileInfo(NameFileXML & "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument()
        XmlDoc.Load(myFile.FullName)
        ' Each child of Usuario is tested against all three keys independently, so one pass
        ' restores window state and both colours. Nodes not named "add" are skipped.
        For Each nodo As XmlNode In XmlDoc("configuration")("Usuario")
            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.WindowState = FormWindowState.Normal
                End If
            End If

            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
            End If
            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next



    End Sub


    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Opens the same ElriVo.xml that Configuraciones reads. Only add entries already in the
        ' file are updated; no new entries are created for a form that has none.
        Dim miAssem As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim RutaAccess As String = miAssem.Location
        Dim NameFileXML As String = RutaAccess
        NameFileXML = Path.GetDirectoryName(RutaAccess)
        Dim myFile As New FileInfo(NameFileXML & "\ElriVo.xml")
        Dim XmlDoc As New XmlDocument()
        XmlDoc.Load(myFile.FullName)
        For Each nodo As XmlNode In XmlDoc("configuration")("Usuario")
            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                If Me.WindowState = FormWindowState.Maximized Then
                    nodo.Attributes.GetNamedItem("value").Value = "1"
                Else
                    nodo.Attributes.GetNamedItem("value").Value = "0"
                End If
            End If
            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                nodo.Attributes.GetNamedItem("value").Value = Color1
            End If

            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' The whole document is written back over the original file, so every edit made in the
        ' loop is saved at once.
        XmlDoc.Save(myFile.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Attached to the form's KeyPress in Texto; character code 27 is Escape, which closes the
        ' form.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If KeyAscii = 27 Then Me.Close()

    End Sub


    Private Sub Limpiar()

        TextBox8.Text = ""
        TextBox7.Text = ""

        Label19.Text = ""
        Label18.Text = ""

        ' ResetText followed by setting Text leaves Fecha1 empty and Fecha2 at today's short date,
        ' so the default range has no start and ends today.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = ""
        Fecha2.Text = Now.ToShortDateString()

        Fecha1.Focus()

    End Sub

    Private Sub Texto()

        Label17.Text = "Desde RUC Cliente"
        Label15.Text = "Hasta RUC Cliente"

        Label5.Text = "Desde Fecha Mov."
        Label23.Text = "Hasta Fecha Mov."

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' Texto is called only from _Load; calling it again would attach Salir a second time.
        AddHandler KeyPress, AddressOf Salir


    End Sub

    Private Sub _Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Captions and cleared inputs come first. Configuraciones runs last, so the saved window
        ' state and colours override any defaults set earlier.
        Call Texto()
        Call Limpiar()

        Call AsignarEventos(Me)
        Call Configuraciones()

        Fecha1.Focus()

    End Sub

    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        ' The order matters: a failed validation stops before condicion is rebuilt, and the report
        ' reads the condicion just built.
        If Validaciones() Then
            Call ArmarCondicion()
            Call infRangoFacPendientes()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click

        Call Limpiar()
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' A key not found in StringCadena is turned into 0, which marks the event handled at the
        ' end, so the character is never typed.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Enter copies the Desde RUC and customer name into Hasta, giving a one-customer
            ' range. This only happens when StringCadena contains the Enter character, since the
            ' check sits in the Else branch.
            If Keyascii = 13 Then
                TextBox7.Text = TextBox8.Text
                Label18.Text = Label19.Text

            End If
        End If

        If Keyascii = 42 Then

            ' '*' (code 42) opens the shared CLIENTES lookup. The chosen row comes back through
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, and a key of 0
            ' means nothing was picked, which leaves the box unchanged.
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "RUC", "Buscar Cliente", "", "", "", "NUMCLIENTE", "Codigo Cliente", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas

            End If
            ' Zeroing the code makes the handler below mark the event handled, so the '*' itself
            ' never reaches the text box.
            Keyascii = 0

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Same filtering and lookup as TextBox8, except that Enter moves focus to the Mostrar
            ' button instead of copying values.
            If Keyascii = 13 Then
                cmdMostrar.Focus()
            End If
        End If


        If Keyascii = 42 Then

            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "RUC", "Buscar Cliente", "", "", "", "NUMCLIENTE", "Codigo Cliente", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas

            End If
            Keyascii = 0

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            Fecha2.Focus()
        End If
        If Keyascii = 42 Then

            ' '*' on a date box shows that control's own Mensaje text and suppresses the
            ' character.
            Mensaje(Fecha1.Mensaje, Nothing)

            Keyascii = 0
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox8.Focus()
        End If
        If Keyascii = 42 Then

            Mensaje(Fecha2.Mensaje, Nothing)

            Keyascii = 0
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        ' Up and Down cycle focus through Fecha1, Fecha2, TextBox8, TextBox7 and back to Fecha1.
        ' Each handler marks the key handled so the control does not act on it too.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()


                e.Handled = True

            Case Keys.Down
                TextBox7.Focus()


                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()


                e.Handled = True

            Case Keys.Down
                Fecha1.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()


                e.Handled = True

            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()

                e.Handled = True

            Case Keys.Down
                TextBox8.Focus()


                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        ' descripcion_rango receives the box, its name label, the RUC column, the CLIENTES table,
        ' the name expression and EmpCodigo, and Mensaje shows whatever text it returns. The
        ' labels filled here are later sent to the report as customer names.
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "RUC", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo), Nothing)

    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "RUC", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo), Nothing)

    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Mensaje(Fecha1.Mensaje, Nothing)

    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated

        Mensaje(Fecha2.Mensaje, Nothing)

    End Sub
    Function Validaciones() As Boolean

        ' The RUCs are compared as strings, not numbers, so a range passes only when Hasta sorts
        ' at or after Desde character by character. A range missing either end is not checked.
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            If TextBox7.Text < TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox7.Focus()
                Return False
            End If
        End If

        ' FechaDate is compared only when both FechaCadena values are non-empty. Equal dates pass,
        ' because only Fecha2 earlier than Fecha1 is rejected.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub ArmarCondicion()
        ' Single quotes are doubled so that a RUC containing ' stays inside the SQL string
        ' literal.
        Dim rucDesde As String = Replace(TextBox8.Text, "'", "''")
        Dim rucHasta As String = Replace(TextBox7.Text, "'", "''")
        condicion = ""
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length <> 0 Then
            ' Each clause begins with "AND " so the fragment can be appended to an existing WHERE
            ' in the query. For example, Desde "100" alone produces "AND C.RUC >= '100' ".
            condicion = condicion + "AND C.RUC >= '" & rucDesde & "' AND C.RUC <= '" & rucHasta & "' "
        End If
        If TextBox8.Text.Length <> 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion + "AND C.RUC >= '" & rucDesde & "' "
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length <> 0 Then
            condicion = condicion + "AND C.RUC <= '" & rucHasta & "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The start date is widened to 00:00:00 and the end date to 23:59:59, so sales at any
            ' time on either boundary day are included.
            condicion = condicion + "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" & Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

    End Sub

    Private Sub infRangoFacPendientes()

        ' Each call assigns a new viewer and a new report to Ver and reporte, so ExportToDisk
        ' always exports the most recently built report.
        Ver = New VerInformes
        reporte = New Reportes.infConsultaFacPendientes

        orden = ""

        ' The name labels and the raw date strings go to the query along with condicion. The
        ' returned data becomes the report's data source.
        reporte.SetDataSource(informe.infRangoFacPendientesGrupal(Label19.Text, Label18.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, orden))

        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    Private Sub infRangoFacPendientesPdf()
        Ver = New VerInformes


        Dim archivo As String = ""
        Dim nombre_inicio As String = ""
        Dim extension As String = ""
        Dim archivonombre As String = ""
        Dim nombre_final As String = ""


        reporte = New Reportes.infConsultaFacPendientes

        orden = ""

        reporte.SetDataSource(informe.infRangoFacPendientesGrupal(Label19.Text, Label18.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, orden))


        ' The file path is this folder, then nombre_inicio, then ".pdf".
        archivo = "C:\DRATARELINFORMES\"

        ' With no Desde customer name, the file name is the Hasta name plus the start date. With a
        ' Desde name but no start date, it is the Desde name plus the end date. Any other case
        ' falls through to the default below.
        If Label19.Text.Trim = "" Then

            nombre_inicio = Replace(Label18.Text.Trim, " ", "-") + " " + Replace(Fecha1.FechaCadena.Trim, "/", "-")

        Else
            If Fecha1.FechaCadena.Trim = "" Then

                nombre_inicio = Replace(Label19.Text.Trim, " ", "-") + " " + Replace(Fecha2.FechaCadena.Trim, "/", "-")
            Else
                If Label19.Text.Trim = "" And Fecha1.FechaCadena.Trim = "" Then
                    nombre_inicio = "Todos"
                End If
            End If

        End If

        ' When no name was set above, the file name is the Label19 customer name with spaces turned into dashes, a
        ' space, then the start date with slashes turned into dashes, e.g. "GOMEZ ANA" gives
        ' "GOMEZ-ANA " followed by the dashed date; slashes would otherwise be read as folder
        ' separators.
        If nombre_inicio = "" Then nombre_inicio = Replace(Label19.Text.Trim, " ", "-") + " " + Replace(Fecha1.FechaCadena.Trim, "/", "-")

        extension = ".pdf"

        ' The success message is shown only if ExportToDisk returns normally; any exception from
        ' the export shows the error box instead.
        Try


            Call ExportToDisk(archivo & nombre_inicio & extension)
            MessageBox.Show("EL INFORME SE GUARDO CORRECTAMENTE,EN LA CARPETA DRATAREL INFORMES", "IMPRESION DE INFORMES", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Error al importar a pdf", "IMPRESION DE INFORMES", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' Exports the current reporte as a PDF to the given full path, so it must follow a report
    ''' method that has set reporte and its data source.
    ''' </summary>
    Private Sub ExportToDisk(ByVal fileName As String)
        Dim exportOpts As ExportOptions = New ExportOptions
        Dim discopts As DiskFileDestinationOptions = ExportOptions.CreateDiskFileDestinationOptions()

        exportOpts.ExportFormatType = ExportFormatType.PortableDocFormat
        exportOpts.ExportDestinationType = ExportDestinationType.DiskFile

        discopts.DiskFileName = fileName
        exportOpts.ExportDestinationOptions = discopts

        reporte.Export(exportOpts)

    End Sub
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus, TextBox7.GotFocus
        Dim text_box As TextBox
        text_box = CType(sender, TextBox)
        ' Selecting existing text on focus means the next typed character replaces it.
        If text_box.Text.Length > 0 Then text_box.SelectAll()


    End Sub
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim entro As String
        ' The date boxes are used through late binding. When the caret reaches position 2 or 5,
        ' the separator positions of a dd/mm/yyyy text, the next segment is selected: characters
        ' 3–4 for the month, then 6–9 for the year. This lets the user type each part in turn.
        entro = sender.SelectionStart

        Select Case entro
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select

    End Sub
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' On focus the first two characters, the day part, are selected so typing overwrites them.
        sender.Select(0, 2)
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' Same sequence as Mostrar (validate, build condicion, build the report), but the report
        ' is written to disk as a PDF instead of being shown.
        If Validaciones() Then
            Call ArmarCondicion()
            Call infRangoFacPendientesPdf()
        End If
    End Sub
End Class
End Namespace
