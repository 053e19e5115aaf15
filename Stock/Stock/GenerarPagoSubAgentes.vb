' Windows form that builds SQL date filters for a chosen range and produces sub-agent commission
' payment outputs from them: a report preview, Excel sheets through Office interop, and
' semicolon-separated or fixed-width bank text files. On load it restores window state and
' gradient colours from ElriVo.xml, then runs the supplier and client duplicate checks. Those
' checks leave the shared counter cont above zero when duplicates are found or reading fails, and
' the five Excel and text export buttons return early while it is. Each export first calls
' ArmarCondicion to fill the three condition fields, which go to the informe queries. Text files
' are built in the off-screen RichTextBox archivo and saved as plain text.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports BD.DbStock
Imports System.Xml
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports Reportes
Imports System.Math
Imports LaMarvin.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports Funcion

Namespace Stock
Partial Public Class GenerarPagoSubAgentes
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Controls are created by InitializeComponent, so every handler in this form depends on it
    ''' having run first.
    ''' </summary>
    Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Extra filter text passed first to every informe query; ArmarCondicion resets it to an empty
    ''' string and adds nothing to it.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Date filter on CO.FECHACOMPRA, rebuilt by ArmarCondicion; each clause begins with "AND " so
    ''' it can follow an existing WHERE condition.
    ''' </summary>
    Dim condicioncompra As String
    ''' <summary>
    ''' Same date bounds as condicioncompra, applied to CO.FECHACOBRO.
    ''' </summary>
    Dim condicioncobro As String
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written back to ElriVo.xml by _Closing.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim tipo As Long
    ''' <summary>
    ''' Set by DecimalMoneda to 0 or CANDECIMALESIMPORTE.
    ''' </summary>
    Dim candecimales As Integer
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the latest bank table; cmdTxt fills it and the workbook writer it calls afterwards
    ''' reads this field directly rather than its parameter.
    ''' </summary>
    Dim dtBanco, dtBancoSUDAMERIS As DataTable
    ''' <summary>
    ''' Off-screen RichTextBox used as a text buffer for the bank files; each export clears it,
    ''' appends lines and saves it as plain text.
    ''' </summary>
    Dim archivo As New RichTextBox
    Dim funcionCadena As New Funcion.Cadenas
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' cont counts the rows returned by both duplicate checks together, and the export handlers
    ''' refuse to run while it is above zero. i is a form-level index shared by the bank export
    ''' loops and the workbook writer.
    ''' </summary>
    Dim cont, i As Integer
    ''' <summary>
    ''' Default currency code set by MonedaPredeterminada and used by MonedaCotizacion to look up
    ''' the rate.
    ''' </summary>
    Dim codmoneda As Long
    ''' <summary>
    ''' Sale rates stored as text by MonedaCotizacion.
    ''' </summary>
    Dim cotizacion1, cotizacion2 As String

    ''' <summary>
    ''' Refreshes so the gradient repaints with the new colour, and records both colour names for
    ''' saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of a plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim PatternBrush As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as while
            ' minimized; the empty Catch then skips painting.
            PatternBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(PatternBrush, Me.ClientRectangle)
        Catch
        Finally
            ' PatternBrush stays Nothing if construction failed, so the check avoids disposing a
            ' brush that was never made.
            If Not PatternBrush Is Nothing Then
                PatternBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the whole client size, so a resize repaints everything rather than
    ''' only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads window state and gradient colors for this form from ElriVo.xml next to the executing
    ''' assembly. Keys are the form name, and the form name plus "Color1" or "Color2".
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim Folder As String = ensamblado.Location
        Dim CurrentFolder As String = Folder
        CurrentFolder = Path.GetDirectoryName(Folder)
        ' Load below throws if this file is missing, and the exception leaves the Load handler.
        Dim File As New FileInfo(CurrentFolder + "\ElriVo.xml")

        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc.Load(File.FullName)

        ' Only "add" children of configuration/Usuario are examined; a value of "1" for the
        ' form-name key maximizes, any other value gives normal size.
        For Each node As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' AColor turns the stored text into a Color; the next paint of the background
                    ' uses it.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: writes the current window state and colour names into matching
    ''' keys, then saves. Keys absent from the file are not created, so only entries that already
    ''' exist are updated.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly
        Dim Folder As String = ensamblado.Location
        Dim CurrentFolder As String = Folder
        CurrentFolder = Path.GetDirectoryName(Folder)
        Dim File As New FileInfo(CurrentFolder + "\ElriVo.xml")

        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc.Load(File.FullName)


        For Each node As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' "1" for maximized and "0" otherwise, the same values Configuraciones
                        ' tests for.
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The whole document is rewritten to the same path it was read from.
        xmlDoc.Save(File.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the dates to the current month so far, clears the duplicate list and sets
    ''' Campo_clave_tablas to "0".
    ''' </summary>
    Private Sub Limpiar()
        ' The range starts on the first day of the current month, in the short date format.
        Me.Fecha1.Text = New Date(Now.Year, Now.Month, 1).ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        ' Only the text is cleared; cont is left as it is, so exports blocked by the duplicate
        ' checks stay blocked after Limpiar.
        Me.TextBox11.Text = ""
        Campo_clave_tablas = CStr(0)
    End Sub

    ''' <summary>
    ''' Sets captions with access keys, tooltips and highlight fonts, and attaches Escape-to-close.
    ''' </summary>
    Private Sub Texto()
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"


        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        TextBox11.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TextBox11.ForeColor = Color.IndianRed

        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.ForeColor = Color.IndianRed

        ' Salir is attached each time Texto runs; a second call would attach it twice.
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: settings and captions first, then the duplicate checks, with suppliers before
    ''' clients because the first resets cont and TextBox11 and the second only appends to them.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Me.Texto()
        verificaDuplicadosProveedores()
        verificaDuplicadosClientes()
    End Sub

    ''' <summary>
    ''' Lists the supplier rows returned by VerificaDuplicadosProveedores for the current company,
    ''' one line per row, and counts them in cont.
    ''' </summary>
    Sub verificaDuplicadosProveedores()

        TextBox11.Text = ""
        ' Reset here and not in verificaDuplicadosClientes, so cont ends as the sum of both
        ' checks.
        cont = 0
        Dim dr As SqlDataReader = funcion.VerificaDuplicadosProveedores(EmpCodigo)
        Dim verificado As Boolean = False
        Try
            TextBox11.Text = "Proveedores: " + vbNewLine
            While dr.Read
                ' Each line shows NUMPROVEEDOR, APELLIDO and NUMEROTOL, with trailing blanks
                ' removed from the first two.
                Me.TextBox11.Text = Me.TextBox11.Text + (RTrim(CStr(dr.Item("NUMPROVEEDOR"))) + " " + RTrim(CStr(dr.Item("APELLIDO"))) + " / " & dr.Item("NUMEROTOL")) & " - " & vbNewLine
                cont = cont + 1
            End While
            ' Set only after every row was read; the Finally block uses it to tell a failed read
            ' from an empty result.
            verificado = True
        Catch ex As Exception
            ' Rethrown with the text of the original error; the Finally block still runs before
            ' the exception leaves the method.
            Throw New Exception(Err.Description)
        Finally
            ' Runs even when reading fails; a failed read shows no message and keeps exports
            ' blocked.
            If dr IsNot Nothing Then dr.Close()
            ' A failed read adds one to cont so the exports stay blocked.
            If Not verificado Then
                cont = cont + 1
            ElseIf cont = 0 Then
                Mensaje("Registros verificados... No existen duplicaciones... ", Nothing)
            Else
                ' The message reports half the rows read, e.g. 6 rows give 3; the division keeps
                ' fractions, so 5 rows give 2.5.
                Dim cont2 As Decimal = cont / 2
                Mensaje("Fueron encontradas " + CStr(cont2) + " duplicaciones de PDA", Nothing)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends client rows from VerificaDuplicadosClientes to the same box, continuing the count
    ''' started by the supplier check.
    ''' </summary>
    Sub verificaDuplicadosClientes()
        Dim dr As SqlDataReader = funcion.VerificaDuplicadosClientes(EmpCodigo)
        Dim verificado As Boolean = False
        Try
            TextBox11.Text = TextBox11.Text + vbNewLine + "Clientes: "
            While dr.Read
                ' Each line shows NUMCLIENTE, APELLIDO and PROVEEDOR.
                Me.TextBox11.Text = Me.TextBox11.Text + (RTrim(CStr(dr.Item("NUMCLIENTE"))) + " " + RTrim(CStr(dr.Item("APELLIDO"))) + " / " & dr.Item("PROVEEDOR")) & " - " & vbNewLine
                cont = cont + 1
            End While
            verificado = True
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            If dr IsNot Nothing Then dr.Close()
            If Not verificado Then
                cont = cont + 1
            ElseIf cont = 0 Then
                Mensaje("Registros verificados... No existen duplicaciones... ", Nothing)
            Else
                ' Because cont still holds the supplier rows, the figure covers both lists: 4
                ' supplier rows plus 2 client rows report 3.
                Dim cont2 As Decimal = cont / 2
                Mensaje("Fueron encontradas " + CStr(cont2) + " duplicaciones de PDA o Clientes", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the date filters, then opens the report preview with them.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        infRangoComisionSubAgente()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Builds filter fragments from Fecha1 and Fecha2: with both dates a closed range, with one
    ''' date a single bound, with neither an empty string, which leaves the queries unfiltered by
    ''' date.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicioncompra = ""
        condicioncobro = ""

        '------------------- FECHAS ----------------

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' Starting at 00:00:00 and ending at 23:59:59 makes both days inclusive, so a range
            ' from the 1st to the 15th runs up to 23:59:59 on the 15th.
            condicioncompra += "AND CO.FECHACOMPRA  >= CAST('" + LiteralFecha(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) AND CO.FECHACOMPRA <= CAST('" + LiteralFecha(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicioncompra += "AND CO.FECHACOMPRA >= CAST('" + LiteralFecha(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicioncompra += "AND CO.FECHACOMPRA <= CAST('" + LiteralFecha(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If

        '------------------- FECHAS ----------------

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' The same bounds, applied to the collection date.
            condicioncobro += "AND CO.FECHACOBRO  >= CAST('" + LiteralFecha(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) AND CO.FECHACOBRO <= CAST('" + LiteralFecha(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicioncobro += "AND CO.FECHACOBRO >= CAST('" + LiteralFecha(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicioncobro += "AND CO.FECHACOBRO <= CAST('" + LiteralFecha(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the date text cannot end the SQL literal early, e.g. ab'c becomes
    ''' ab''c.
    ''' </summary>
    Private Function LiteralFecha(ByVal fecha As String) As String
        Return fecha.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each call creates a new viewer window shown modelessly, so several previews can be open at
    ''' once; data comes from infRangoSubAgenteTodos with the current filters.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()
        ver = New VerInformes
        reporte = New Reportes.infRangoComisionSubAgente
        reporte.SetDataSource(informe.infRangoSubAgenteTodos(condicion, condicioncompra, condicioncobro))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    ''' <summary>
    ''' Exports are refused while the duplicate checks left cont above zero.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click

        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ", Nothing)
            Exit Sub
        End If

        ArmarCondicion()
        InformeExcel()

    End Sub

    ''' <summary>
    ''' Cancelling the dialog stops here with a message; otherwise the rows from
    ''' infRangoComisionSubAgenteVISION go to CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcel()
        Dim nombrearchivo As String = ""
        If dlExportar.ShowDialog() = DialogResult.OK Then
            nombrearchivo = dlExportar.FileName
        Else
            Mensaje("Acción Cancelada", Nothing)
            Exit Sub
        End If
        If nombrearchivo Is Nothing Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ds = informe.infRangoComisionSubAgenteVISION(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcel(ds, nombrearchivo)
        End If
    End Sub

    ''' <summary>
    ''' Two-column minicarga list; a cancelled dialog leaves the name empty and falls through to the
    ''' "no directory" message rather than "Acción Cancelada".
    ''' </summary>
    Private Sub InformeExcelMinicarga()
        Dim nombrearchivo As String = ""
        If dlExportar.ShowDialog() = DialogResult.OK Then
            nombrearchivo = dlExportar.FileName
        End If
        If nombrearchivo = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ds = informe.infRangoComisionSubAgenteMinicarga(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcelMini(ds, nombrearchivo)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as InformeExcelMinicarga with the giros query and the same two-column writer.
    ''' </summary>
    Private Sub InformeExcelGiros()
        Dim nombrearchivo As String = ""
        If dlExportar.ShowDialog() = DialogResult.OK Then
            nombrearchivo = dlExportar.FileName
        End If
        If nombrearchivo = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ds = informe.infRangoComisionSubAgenteGiros(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcelMini(ds, nombrearchivo)
        End If
    End Sub

    ''' <summary>
    ''' Contra-recibos query written by CreaObjetoExcelRecibos.
    ''' </summary>
    Private Sub InformeExcelContraRecibos()
        Dim nombrearchivo As String = ""
        If dlExportar.ShowDialog() = DialogResult.OK Then
            nombrearchivo = dlExportar.FileName
        End If
        If nombrearchivo = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ds = informe.infRangoComisionSubAgenteContraRecibos(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcelRecibos(ds, nombrearchivo)
        End If
    End Sub

    ''' <summary>
    ''' Starts a new Excel instance through COM, writes a 15-column header in row 1 and one row per
    ''' Detalle record, then shows Excel and saves the workbook.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application
        ExcelApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim WorkBk As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        oSheet = CType(WorkBk.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

        Dim Row As Long
        Dim i As Long = 0
        Dim j As Long = 0

        Row = 1

        oSheet.Cells(Row, 1) = "NRO_ORDEN"
        oSheet.Cells(Row, 2) = "NRO_FACTURA"
        oSheet.Cells(1, 3) = "FOR_PAGO"
        oSheet.Cells(Row, 4) = "NRO_CTA_CREDITO"
        oSheet.Cells(Row, 5) = "MONTO"
        oSheet.Cells(Row, 6) = "BENEFICIARIO"
        oSheet.Cells(Row, 7) = "MONEDA"
        oSheet.Cells(Row, 8) = "REF_FACTURAS"
        oSheet.Cells(Row, 9) = "TIPO_DOC_BENEFICIARIO"
        oSheet.Cells(Row, 10) = "NRO_BANCO_CREDITO"
        oSheet.Cells(Row, 11) = "NRO_DOC_BENEFICIARIO"
        oSheet.Cells(Row, 12) = "NRO_CTA_BENEFICIARIO"
        oSheet.Cells(Row, 13) = "CONCEPTO"
        oSheet.Cells(Row, 14) = "NRO_CONTRATO"
        oSheet.Cells(Row, 15) = "EMAIL"


        ' Sorting the DefaultView orders rows by campo3 without changing the table, and every read
        ' below goes through the view. Table lookup by name ignores case here, so "detalle" finds
        ' the same table.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"

        j = 1

        ' Data starts at row 2 because j is 1 and is incremented first; only columns 3 to 7 are
        ' filled, with "C" in column 3 and "GS" in column 7 on every row, so the other header
        ' columns stay blank.
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            j = j + 1

            oSheet.Cells(j, 3) = "C"
            oSheet.Cells(j, 4) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo6")
            oSheet.Cells(j, 5) = dsEx.Tables("detalle").DefaultView.Item(i).Item("numero6")
            oSheet.Cells(j, 6) = dsEx.Tables("detalle").DefaultView.Item(i).Item("campo4")
            oSheet.Cells(j, 7) = "GS"
        Next
        ' Excel is made visible before SaveAs, and nothing here closes it, so the user is left
        ' with the saved workbook open.
        oSheet.Application.Visible = True
        oSheet.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' No header row: j starts at 0, so data begins at row 1, with Campo6 in column A and Numero6
    ''' in column B, sorted by campo3.
    ''' </summary>
    Sub CreaObjetoExcelMini(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application
        ExcelApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim WorkBk As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        oSheet = CType(WorkBk.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

        Dim Row As Long
        Dim i As Long = 0
        Dim j As Long = 0

        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"


        Row = 0

        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            j = j + 1

            oSheet.Cells(j, 1) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo6")
            oSheet.Cells(j, 2) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero6")
        Next
        oSheet.Application.Visible = True
        oSheet.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Same layout as CreaObjetoExcelMini, with Campo4 and Numero10.
    ''' </summary>
    Sub CreaObjetoExcelRecibos(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application
        ExcelApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim WorkBk As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        oSheet = CType(WorkBk.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

        Dim Row As Long
        Dim i As Long = 0
        Dim j As Long = 0

        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"


        Row = 0

        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            j = j + 1

            oSheet.Cells(j, 1) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Campo4")
            oSheet.Cells(j, 2) = dsEx.Tables("detalle").DefaultView.Item(i).Item("Numero10")
        Next
        oSheet.Application.Visible = True
        oSheet.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Minicarga export, behind the same duplicate guard.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ", Nothing)
            Exit Sub
        End If

        ArmarCondicion()
        InformeExcelMinicarga()
    End Sub

    ''' <summary>
    ''' Builds the fixed-width file Banco.txt in a chosen folder: one D line per row of the bank
    ''' query and a closing C line carrying the total.
    ''' </summary>
    Private Sub InformeTexto()
        Dim rpt As New FolderBrowserDialog
        Dim carpeta As String

        rpt.Description = "Seleccione una carpeta para exportar el Archivo"
        ' With the desktop as root, the browser only offers folders under the desktop tree.
        rpt.RootFolder = System.Environment.SpecialFolder.Desktop
        If rpt.ShowDialog = DialogResult.OK Then
            carpeta = rpt.SelectedPath
            rpt.Dispose()

            Dim des, imp, cta, ced As String
            Dim ref, nrv As String
            Dim montbruto, totalbuto As Decimal
            Dim col As Integer
            archivo.Clear()


            dtBanco = informe.infRangoComisionSubAgenteITAUdt(condicion, condicioncompra, condicioncobro)
            ' Month and day are zero-padded, so with a four-digit year the reference is 8 digits
            ' long.
            ref = Str(Now.Year).Trim + Now.Month.ToString("00") + Now.Day.ToString("00")

            totalbuto = 0

            For col = 0 To dtBanco.Rows.Count - 1

                cta = CStr(dtBanco.Rows(col).Item("NROCUENTA"))
                ' Left-pads the account number with zeros to 10 characters, e.g. "12345" becomes
                ' "0000012345".
                cta = Cadenas.Replicate("0", 10 - cta.Trim().Length) + cta
                des = CStr(dtBanco.Rows(col).Item("PROVEEDOR"))

                ' The name is cut to 50 characters, then padded with spaces to exactly 50.
                If des.Trim.Length > 50 Then
                    des = Cadenas.Truncar(des, 50)
                End If
                des = des.Trim() + Cadenas.Replicate(" ", 50 - des.Trim.Length)

                ' Net amount is TOTALCOMPRA minus TOTALDESCUENTO minus TOTALRETENCION, e.g.
                ' 1000000 − 50000 − 10000 = 940000; the unrounded value is added to the total.
                montbruto = dtBanco.Rows(col).Item("TOTALCOMPRA") - dtBanco.Rows(col).Item("TOTALDESCUENTO") - dtBanco.Rows(col).Item("TOTALRETENCION")
                totalbuto = totalbuto + montbruto

                ' Str puts a leading space before positive numbers, removed by LTrim; rounded to
                ' no decimals and zero-padded to 13, 940000 becomes 0000000940000. Math.Round
                ' sends halves to the even neighbour, so 2.5 gives 2.
                imp = LTrim(Str(Math.Round(montbruto, 0)))
                imp = imp.PadLeft(13, "0"c)
                ced = CStr(dtBanco.Rows(col).Item("CEDULA"))
                ' CEDULA is padded with spaces to 12 characters.
                ced = ced.Trim() + Cadenas.Replicate(" ", 12 - ced.Trim.Length)
                ' Each detail line joins fixed literals with the padded account, name, amount,
                ' document and date reference, so every field position depends on the exact widths
                ' above.
                archivo.AppendText("D023780700217962017" + cta + "C" + des + "0" + imp + "00000000000000000" + ced + "11-1-1     " + "000" + ref + "00000000" + Cadenas.Replicate(" ", 65) + "00000000000000" + Cadenas.Replicate(" ", 10) + vbNewLine)
            Next

            ' The total is rounded once after summing, so it can differ from the sum of the
            ' rounded lines: two rows of 0.4 print 0 each but a total of 1.
            nrv = LTrim(Str(Math.Round(totalbuto, 0)))
            nrv = Cadenas.Replicate("0", 13 - nrv.Length) + nrv

            archivo.AppendText("C  00007002172620000000000000" + Cadenas.Replicate(" ", 51) + "0" + nrv + "00000000000000000" + Cadenas.Replicate(" ", 4) + vbNewLine)

            ' The selected path of a drive root already ends in a backslash, so this avoids a
            ' doubled separator.
            If carpeta.EndsWith("\") Then
                archivo.SaveFile(carpeta + "Banco.txt", RichTextBoxStreamType.PlainText)
            Else
                archivo.SaveFile(carpeta + "\Banco.txt", RichTextBoxStreamType.PlainText)
            End If

            Mensaje("Exportación finalizada", Nothing)
        Else

            Mensaje("Seleccione una carpeta para exportar el Archivo", Nothing)

        End If
    End Sub


    ''' <summary>
    ''' Giros export behind the duplicate guard.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ", Nothing)
            Exit Sub
        End If

        ArmarCondicion()
        InformeExcelGiros()
    End Sub

    ''' <summary>
    ''' Cheque query written with the same 15-column layout as InformeExcel.
    ''' </summary>
    Private Sub InformeExcelCheque()
        Dim nombrearchivo As String = ""

        If dlExportar.ShowDialog() = DialogResult.OK Then
            nombrearchivo = dlExportar.FileName
        End If

        If nombrearchivo = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ds = informe.infRangoComisionSubAgenteCHEQUE(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcel(ds, nombrearchivo)
        End If
    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are discarded by setting KeyAscii to 0 and marking the event
    ''' handled; Enter moves focus to Fecha2, which can only happen if StringCadena contains the
    ''' carriage return.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the semicolon-separated file PAGOS plus the reference in a chosen folder, then builds
    ''' the authorisation workbook for the same rows. The query takes Fecha3 as payment date and the
    ''' time of DateTimePicker1.
    ''' </summary>
    Private Sub cmdTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTxt.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ", Nothing)
            Exit Sub
        End If

        ArmarCondicion()

        Dim rpt As New FolderBrowserDialog
        Dim carpeta As String
        rpt.Description = "Seleccione una carpeta para exportar el Archivo"
        rpt.RootFolder = System.Environment.SpecialFolder.Desktop
        If rpt.ShowDialog = DialogResult.OK Then
            carpeta = rpt.SelectedPath
            rpt.Dispose()

            archivo.Clear()

            ' Loads the default currency, its decimals and sale rates into form fields before the
            ' query runs.
            MonedaPredeterminada()

            Dim debecredi As Long

            ' Validar_Tabla returns the TIPOPAGO value for key DBSU in the current company; it is
            ' passed to the query unchanged.
            debecredi = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "DBSU", EmpCodigo)

            dtBanco = informe.infGeneraTxtSudameris2(condicion, condicioncompra, condicioncobro, Fecha3.FechaCadena, DateTimePicker1.Value.ToLongTimeString, debecredi)

            Dim referencia As String = ""
            ' An empty result stops before any file is written.
            If dtBanco.Rows.Count = 0 Then
                Mensaje("No se recupero ningún registro", Nothing)
                Exit Sub
            End If

            ' This loop runs once, over the last row, which supplies the header fields and the
            ' REFERENCIA used in the file name.
            For i = dtBanco.Rows.Count - 1 To dtBanco.Rows.Count - 1
                ' ".00" is appended to the text of IMPORTE, so 150000 is written as 150000.00.
                archivo.AppendText(dtBanco.Rows(i).Item("MARCARH") & ";" & dtBanco.Rows(i).Item("CODIGOCONTRATO") & ";" & dtBanco.Rows(i).Item("EMAIL") & ";" & dtBanco.Rows(i).Item("MONEDA") & ";" & dtBanco.Rows(i).Item("IMPORTE") & ".00" & ";" & dtBanco.Rows(i).Item("CANTIDADDOC") & ";" & dtBanco.Rows(i).Item("FECHAPAGO") & ";" & dtBanco.Rows(i).Item("REFERENCIA") & ";" & dtBanco.Rows(i).Item("TIPOCOBRO") & ";" & dtBanco.Rows(i).Item("DEBITOCREDITO") & ";" & dtBanco.Rows(i).Item("CUENTADEBITO") & ";" & dtBanco.Rows(i).Item("SUCURSALDEBITO") & ";" & dtBanco.Rows(i).Item("MODULODEBITO") & ";" & dtBanco.Rows(i).Item("MONEDADEBITO") & ";" & dtBanco.Rows(i).Item("OPERACIONDEBITO") & ";" & dtBanco.Rows(i).Item("SUBOPERACIONDEBITO") & ";" & dtBanco.Rows(i).Item("TIPOOPERACIONDEBITO") & vbNewLine)
                referencia = dtBanco.Rows(i).Item("REFERENCIA")
            Next

            ' Every row except the last is a detail line, written after the header in table order.
            For i = 0 To dtBanco.Rows.Count - 2
                ' Amounts get ".00" the same way; SUELDOBRUTO is followed by a literal "//" field
                ' before FECHAFINCONTRATO.
                archivo.AppendText(dtBanco.Rows(i).Item("MARCAD") & ";" & dtBanco.Rows(i).Item("CONCEPTO") & ";" & dtBanco.Rows(i).Item("PRIMERAPELLIDO") & ";" & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & ";" & dtBanco.Rows(i).Item("PRIMERNOMBRE") & ";" & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & ";" & dtBanco.Rows(i).Item("PAIS") & ";" & dtBanco.Rows(i).Item("TIPODEDOCUMENTO") & ";" & dtBanco.Rows(i).Item("NUMERODOCUMENTO") & ";" & dtBanco.Rows(i).Item("MONEDAEMPRESA") & ";" & dtBanco.Rows(i).Item("IMPORTEEMPLEADO") & ".00" & ";" & dtBanco.Rows(i).Item("FECHAPAGOEM") & ";" & dtBanco.Rows(i).Item("MODALIDADPAGO") & ";" & dtBanco.Rows(i).Item("NUMERODECUENTA") & ";" & dtBanco.Rows(i).Item("SUCURSALEMPLEADO") & ";" & dtBanco.Rows(i).Item("MONEDAEMPLEADO") & ";" & dtBanco.Rows(i).Item("OPERACIONEMPLEADO") & ";" & dtBanco.Rows(i).Item("TIPOOPERACIONEMPLEADO") & ";" & dtBanco.Rows(i).Item("SUBOPERACIONEMPLEADO") & ";" & dtBanco.Rows(i).Item("REFERENCIAEMPRESA") & ";" & dtBanco.Rows(i).Item("TIPODECONTRATO") & ";" & dtBanco.Rows(i).Item("SUELDOBRUTO") & ".00;//" & ";" & dtBanco.Rows(i).Item("FECHAFINCONTRATO") & vbNewLine)

            Next


            If carpeta.EndsWith("\") Then
                archivo.SaveFile(carpeta + "PAGOS" + referencia + ".txt", RichTextBoxStreamType.PlainText)
            Else
                archivo.SaveFile(carpeta + "\PAGOS" + referencia + ".txt", RichTextBoxStreamType.PlainText)
            End If

            Mensaje("Exportación finalizada", Nothing)

            ' Receives the folder, not a file name; the workbook is saved inside it.
            CreaObjetoExcelSudameris(dtBanco, carpeta)

        Else
            Mensaje("Seleccione una carpeta para exportar el Archivo", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the company's default currency by PRIORIDAD and, if one exists, sets its decimals
    ''' and sale rates; any error is swallowed, leaving the previous values.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtUS As DataTable = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            '       validar si el id existe
            If dtUS.Rows.Count <> 0 Then
                'cargar los valores de la fila
                codmoneda = CLng(dtUS.Rows(0).Item("CODMONEDA"))
                DecimalMoneda()
                MonedaCotizacion()
            Else
                Mensaje("No existe una moneda predeterminada", Nothing)
            End If
        Catch
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' candecimales becomes 0 when DECIMALES for MONEDA1 is zero, and CANDECIMALESIMPORTE
    ''' otherwise.
    ''' </summary>
    Private Sub DecimalMoneda()
        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)) = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Reads the sale rates of codmoneda for the Fecha2 date; an empty result shows a message and
    ''' keeps the previous rates.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim dtCotiza As DataTable
        Try
            dtCotiza = funcion.Moneda_Cotizacion(EmpCodigo, codmoneda, Fecha2.FechaCadena).Tables("Table")
            '       validar si el id existe
            If dtCotiza.Rows.Count <> 0 Then
                '           cargar los valores de la fila
                cotizacion1 = CStr(CDec(dtCotiza.Rows(0).Item("COTIZACION1VENTA")))
                cotizacion2 = CStr(CDec(dtCotiza.Rows(0).Item("COTIZACION2VENTA")))
            Else
                Dim men As String = "No existe una cotización cargada para la fecha " + Fecha1.Text
                If men Is Nothing Then
                    men = ""
                End If
                Mensaje(men, Nothing)
            End If
        Catch ex As Exception
        Finally
            If dtCotiza IsNot Nothing Then
                ' The table is disposed whether or not reading succeeded.
                dtCotiza.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same key filter as Fecha1_KeyPress; Enter moves to Fecha3.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.Fecha3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    ''' <summary>
    ''' Writes a semicolon file named Pago_Via_ plus a fixed tag and the reference: first a header
    ''' from the last row, then one line per other row. Payment date comes from Fecha2 and the time
    ''' argument is empty.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ", Nothing)
            Exit Sub
        End If

        ArmarCondicion()

        Dim rpt As New FolderBrowserDialog
        Dim carpeta As String
        rpt.Description = "Seleccione una carpeta para exportar el Archivo"
        rpt.RootFolder = System.Environment.SpecialFolder.Desktop
        If rpt.ShowDialog = DialogResult.OK Then
            carpeta = rpt.SelectedPath
            rpt.Dispose()

            archivo.Clear()

            Dim debecredi As Long

            debecredi = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "DBSU", EmpCodigo)


            dtBanco = informe.infGeneraTxtSudamerisPAGOSIPAP(condicion, condicioncompra, condicioncobro, Fecha2.FechaCadena, "", debecredi)

            Dim referencia As String = ""
            If dtBanco.Rows.Count = 0 Then
                Mensaje("No se recupero ningún registro", Nothing)
                Exit Sub
            End If

            For i = dtBanco.Rows.Count - 1 To dtBanco.Rows.Count - 1
                ' Several header fields are fixed: "N" after the amount, "D" before the debit
                ' account, and zeros and "//" markers at the end. Unlike cmdTxt, CANTIDADDOC comes
                ' before IMPORTE.
                archivo.AppendText(dtBanco.Rows(i).Item("MARCARH") & ";" & dtBanco.Rows(i).Item("CODIGOCONTRATO") & ";" & dtBanco.Rows(i).Item("EMAIL") & ";" & dtBanco.Rows(i).Item("MONEDA") & ";" & dtBanco.Rows(i).Item("CANTIDADDOC") & ";" & dtBanco.Rows(i).Item("IMPORTE") & ".00" & ";" & "N" & ";" & dtBanco.Rows(i).Item("FECHAPAGO") & ";" & dtBanco.Rows(i).Item("REFERENCIA") & ";" & "D" & ";" & dtBanco.Rows(i).Item("CUENTADEBITO") & ";" & dtBanco.Rows(i).Item("SUCURSALDEBITO") & ";" & dtBanco.Rows(i).Item("MODULODEBITO") & ";" & dtBanco.Rows(i).Item("MONEDADEBITO") & ";" & "0" & ";" & "0" & ";" & "0" & ";" & "0" & ";" & "//" & ";" & "//" & ";" & "0" & ";" & "0" & vbNewLine)
                referencia = dtBanco.Rows(i).Item("REFERENCIA")
            Next

            For i = 0 To dtBanco.Rows.Count - 2
                ' Each detail line repeats the header REFERENCIA as its third field; empty fields
                ' stay as consecutive semicolons so positions do not shift.
                archivo.AppendText(dtBanco.Rows(i).Item("MARCAD") & ";" & dtBanco.Rows(i).Item("CONCEPTO") & ";" & referencia & ";" & dtBanco.Rows(i).Item("PAIS") & ";" & dtBanco.Rows(i).Item("TIPODEDOCUMENTO") & ";" & dtBanco.Rows(i).Item("NUMERODOCUMENTO") & ";" & dtBanco.Rows(i).Item("PRIMERAPELLIDO") & ";" & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & ";" & dtBanco.Rows(i).Item("PRIMERNOMBRE") & ";" & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & ";" & dtBanco.Rows(i).Item("MONEDAEMPRESA") & ";" & dtBanco.Rows(i).Item("IMPORTEEMPLEADO") & ".00" & ";" & dtBanco.Rows(i).Item("NUMEROFACTURA") & ";" & ";" & ";" & dtBanco.Rows(i).Item("SUCURSALEMPLEADO") & ";" & dtBanco.Rows(i).Item("TRANFERENCIASUDACODIGO") & ";" & dtBanco.Rows(i).Item("MONEDAEMPLEADO") & ";" & "0" & ";" & dtBanco.Rows(i).Item("TRANFERENCIASUDA") & ";" & "0" & ";" & "0" & ";" & "0" & ";" & ";" & dtBanco.Rows(i).Item("NUMERODECUENTA") & ";" & dtBanco.Rows(i).Item("REFERENCIAEMPRESA") & ";" & ";" & dtBanco.Rows(i).Item("TIPODEDOCUMENTO") & ";" & ";" & ";" & dtBanco.Rows(i).Item("TRANFERENCIASISU") & vbNewLine)

            Next

            If carpeta.EndsWith("\") Then
                archivo.SaveFile(carpeta + "Pago_Via_E-BANK" + referencia + ".txt", RichTextBoxStreamType.PlainText)
            Else
                archivo.SaveFile(carpeta + "\Pago_Via_E-BANK" + referencia + ".txt", RichTextBoxStreamType.PlainText)
            End If

            Mensaje("Exportación finalizada", Nothing)
        Else
            Mensaje("Seleccione una carpeta para exportar el Archivo", Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Same key filter; Enter moves to DateTimePicker1.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.DateTimePicker1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes a printable authorisation list: a title block, one numbered row per detail record
    ''' from row 7, and closing text with the total, count and reference, saved in the given folder.
    ''' </summary>
    Sub CreaObjetoExcelSudameris(ByVal dsEx As DataTable, ByVal fileName As String)
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application
        ExcelApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim WorkBk As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
        oSheet = CType(WorkBk.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

        Dim Row As Long
        Dim j As Long = 6
        Dim cont As Long = 0
        Dim importetot, cantfiltro, referencia As String

        Row = 6

        ' Each pass rewrites the same title cells, so the date shown is the last row's FECHAPAGO.
        For i = 0 To dtBanco.Rows.Count - 1
            oSheet.Cells(1, 1) = "Torvelix Comunicaciones S.A."
            oSheet.Cells(1, 6) = "Fecha: " & ((dtBanco.Rows(i).Item("FECHAPAGO")))
            oSheet.Cells(2, 3) = "Listado de Autorización al: " & ((dtBanco.Rows(i).Item("FECHAPAGO")))
        Next

        ' After the loop i equals Rows.Count, so i - 1 is the last row, the one holding the
        ' totals; with 5 rows it reads row 4.
        importetot = dtBanco.Rows(i - 1).Item("IMPORTE")
        cantfiltro = dtBanco.Rows(i - 1).Item("CANTIDADDOC")
        referencia = dtBanco.Rows(i - 1).Item("REFERENCIA")


        ' Header row 6 is rewritten each pass; details start at row 7 because j begins at 6 and is
        ' incremented first, and cont numbers them from 1.
        For i = 0 To dtBanco.Rows.Count - 2

            oSheet.Cells(4, 1) = "Proceso: " & ((dtBanco.Rows(i).Item("CONCEPTO")))

            oSheet.Cells(5, 8) = " "

            oSheet.Cells(6, 1) = "Nro"
            oSheet.Cells(6, 2) = "Nombre"
            oSheet.Cells(6, 3) = "Cuenta"
            oSheet.Cells(6, 4) = "Mod."
            oSheet.Cells(6, 5) = "Su."
            oSheet.Cells(6, 6) = "Mda."
            oSheet.Cells(6, 7) = "Importe"

            j = j + 1


            Row = Row + 1
            cont = cont + 1
            oSheet.Cells(j, 1) = cont
            ' Name is written as "surname1 surname2,name1 name2".
            oSheet.Cells(j, 2) = dtBanco.Rows(i).Item("PRIMERAPELLIDO") & " " & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & "," & dtBanco.Rows(i).Item("PRIMERNOMBRE") & " " & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & ""
            oSheet.Cells(j, 3) = dtBanco.Rows(i).Item("NUMERODECUENTA")
            oSheet.Cells(j, 4) = "CA"
            oSheet.Cells(j, 5) = "25"
            oSheet.Cells(j, 6) = "Gs."
            oSheet.Cells(j, 7) = dtBanco.Rows(i).Item("IMPORTEEMPLEADO")
            oSheet.Cells(j, 8) = " "
        Next

        ' The footer starts after one blank row: with 3 details on rows 7 to 9, the text lines
        ' fall on rows 11, 12 and 14 and the signature line on row 18.
        j = j + 1
        oSheet.Cells(j, 8) = " "
        j = j + 1
        oSheet.Cells(j, 1) = "Autorizamos al Sudameris Bank a Debitar nuestra cuenta 25-1234567 el importe total "
        j = j + 1
        oSheet.Cells(j, 1) = "de Gs.: " & importetot & " -- y acreditar a las " & cantfiltro & " cuentas con sus respectivos importes detallados mas arriba"
        j = j + 1
        oSheet.Cells(j, 8) = " "
        j = j + 1
        oSheet.Cells(j, 1) = "Referencia: " & referencia
        j = j + 1
        oSheet.Cells(j, 8) = " "
        j = j + 1
        oSheet.Cells(j, 8) = " "
        j = j + 1
        oSheet.Cells(j, 4) = "---------------------"
        j = j + 1
        oSheet.Cells(j, 4) = "Firma Autorizada"

        ' Saved without showing Excel, under the folder plus a fixed prefix and the reference.
        oSheet.Application.Visible = False
        oSheet.SaveAs(fileName + "\" + "Excel Sudameris " + referencia)

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    ''' <summary>
    ''' Opens the contra-recibos report with the conditions from the last ArmarCondicion call; this
    ''' handler does not rebuild them.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ver = New VerInformes
        reporte = New infRangoComisionSubAgenteRecibo
        reporte.SetDataSource(informe.infRangoComisionSubAgenteContraRecibos(condicion, condicioncompra, condicioncobro))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub
End Class
End Namespace
