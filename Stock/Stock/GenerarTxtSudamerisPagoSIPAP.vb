' Generates a bank payment export for the date range in Fecha1 and Fecha2. The date fields become
' SQL filter fragments, and the report layer returns a table whose last row carries batch header
' data (totals, reference, debit account) while each other row describes one employee payment.
' That table becomes a semicolon-separated text file, and CreaObjetoExcelSudameris can lay the
' same table out as a printable authorization sheet. The form also paints a diagonal gradient and
' keeps its window state and two colours in an XML settings file beside the executable, read on
' load and written on close.
Imports System.Reflection
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports System.Xml
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Stock
Partial Public Class GenerarTxtSudamerisPagoSIPAP

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Filled by cmdGenerar_Click and read again by CreaObjetoExcelSudameris, so the Excel routine
    ''' needs a prior export to have loaded it; both routines treat the last row as the batch header
    ''' and the rows before it as employee lines.
    ''' </summary>
    Dim dtBanco As System.Data.DataTable
    Dim condicion As String
    Dim condicioncompra As String
    Dim condicioncobro As String
    ''' <summary>
    ''' Form-level loop counter shared by cmdGenerar_Click and CreaObjetoExcelSudameris; the Excel
    ''' routine relies on its value after a loop finishes (Rows.Count) to reach the last row.
    ''' </summary>
    Dim i As Integer
    Private Color1 As String
    Private Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Off-screen RichTextBox used only as a text buffer: lines are appended to it and then saved
    ''' as plain text.
    ''' </summary>
    Dim archivo As New RichTextBox
    Dim porcentaje As Decimal
    Dim importe As Decimal
    Dim SUMAADICIONALBASICO As Decimal
    Dim tipo As Integer
    Dim titulo As Integer
    ''' <summary>
    ''' Checked at the start of cmdGenerar_Click; any positive value stops the export with a
    ''' duplicates message.
    ''' </summary>
    Dim cont As Integer
    Dim codmoneda As String
    Dim cotizacion1 As String
    Dim cotizacion2 As String
    Dim newrow1 As DataRow
    Dim importetotal As New TxtMoneda.TxtMoneda

    Dim detFormaPago As Microsoft.Office.Interop.Excel.DataTable
    Dim modificaPagos As Integer = 0

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Refresh the form body
        Me.Refresh()
        ' The colour is kept by name, or as ARGB hex when it has no name, so it can be restored when the form loads.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Create brush
        Dim fillBrush As System.Drawing.Brush
        ' The empty Catch keeps a failed gradient, for example on a zero-sized client area, from
        ' throwing during painting; the background is simply left unpainted.
        Try
            fillBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            'Fill the form with the LinearGradientBrush
            e.Graphics.FillRectangle(fillBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Disposal sits in Finally so the brush is released whether or not the fill succeeds;
            ' the Nothing check covers a constructor that threw.
            If fillBrush IsNot Nothing Then fillBrush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched over the whole client rectangle, so after a resize the entire
        ' form must be repainted to re-stretch it.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim directorioEnsamblado As String = ruta
        directorioEnsamblado = IO.Path.GetDirectoryName(ruta)
        Dim ArchivoXML As New IO.FileInfo(directorioEnsamblado & "\ElriVo.xml")

        Dim XMLDocAdjunto As New XmlDocument
        XMLDocAdjunto.Load(ArchivoXML.FullName)

        '		'Recuperando el xml
        Dim NodoAdjunto As XmlNode
        ' Settings come from ElriVo.xml next to the executable. Under configuration/Usuario, an
        ' "add" keyed by the form name holds "1" for maximized. Keys with "Color1" and "Color2"
        ' appended hold the colour names.
        For Each NodoAdjunto In XMLDocAdjunto("configuration")("Usuario")
            If NodoAdjunto.Name = "add" Then
                If NodoAdjunto.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any stored value other than "1" restores the form as Normal.
                    If NodoAdjunto.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If NodoAdjunto.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(CType(NodoAdjunto.Attributes.GetNamedItem("value").Value.ToString, String))
                End If

                If NodoAdjunto.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(CType(NodoAdjunto.Attributes.GetNamedItem("value").Value.ToString, String))
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes back the same keys that Configuraciones reads; only "add" entries that already exist
    ''' are updated, none are created. Color1 and Color2 are set only in ColorChanged, so they hold
    ''' whatever colours were chosen while the form was open.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim directorioEnsamblado As String = ruta
        directorioEnsamblado = IO.Path.GetDirectoryName(ruta)
        Dim ArchivoXML As New IO.FileInfo(directorioEnsamblado & "\ElriVo.xml")

        Dim XMLDocAdjunto As New XmlDocument
        XMLDocAdjunto.Load(ArchivoXML.FullName)

        '		'Recuperando el xml
        Dim NodoAdjunto As XmlNode
        For Each NodoAdjunto In XMLDocAdjunto("configuration")("Usuario")
            If NodoAdjunto.Name = "add" Then
                If NodoAdjunto.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        NodoAdjunto.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoAdjunto.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If NodoAdjunto.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    NodoAdjunto.Attributes.GetNamedItem("value").Value = Color1
                End If

                If NodoAdjunto.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    NodoAdjunto.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The updated document replaces the settings file in place.
        XMLDocAdjunto.Save(ArchivoXML.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Character code 27 is the Escape key.
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    Private Sub Limpiar()
        ' The date text is built day/month/year and parsed with CDate, so it is read in the
        ' current culture; Fecha1 becomes the first day of the current month.
        Fecha1.Text = CDate("01/" & Now.Month.ToString & "/" & Now.Year.ToString).ToShortDateString
        ' DaysInMonth supplies the last day, so in a 30-day month Fecha2 gets day 30.
        Fecha2.Text = CDate(DateTime.DaysInMonth(Now.Year, Now.Month) & "/" & Now.Month.ToString & "/" & Now.Year.ToString).ToShortDateString
    End Sub

    Private Sub Texto()

    End Sub

    ''' <summary>
    ''' Default dates are set before the stored window state and colours are applied.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Builds the sheet from dtBanco. The header cells and footer come from its last row, and one
    ''' line is written for each row before it.
    ''' </summary>
    Public Sub CreaObjetoExcelSudameris(ByVal dsEx As Microsoft.Office.Interop.Excel.DataTable, ByVal fileName As String)
        Dim excel1 As Microsoft.Office.Interop.Excel.Application = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
        Dim libro1 As Workbook
        Dim hoja1 As Worksheet
        libro1 = excel1.Workbooks.Add
        hoja1 = libro1.Worksheets(1)
        Dim filaarchivo As Long = 6
        Dim filaexcel As Long = 6
        Dim item As Long = 0
        Dim importe As String
        Dim cantidad As String
        Dim referencia As String
        ' Header cells are rewritten on every pass, so they end up holding the last row's
        ' FECHAPAGO; when the loop ends, i equals Rows.Count.
        For i = 0 To dtBanco.Rows.Count - 1
            hoja1.Cells(1, 1) = "Torvelix Comunicaciones S.A."
            hoja1.Cells(1, 6) = "Fecha: " & dtBanco.Rows(i).Item("FECHAPAGO")
            hoja1.Cells(2, 3) = "Listado de Autorización al: " & dtBanco.Rows(i).Item("FECHAPAGO")
        Next

        ' i - 1 is the index of the last row, the batch header holding the total, document count
        ' and reference; with an empty table it is -1 and the row access throws.
        importe = dtBanco.Rows(i - 1).Item("IMPORTE")
        cantidad = dtBanco.Rows(i - 1).Item("CANTIDADDOC")
        referencia = dtBanco.Rows(i - 1).Item("REFERENCIA")

        ' Employee rows are 0 to Count - 2, which leaves out the header row. Because filaarchivo
        ' starts at 6 and is incremented before writing, three employees land on rows 7, 8 and 9
        ' numbered 1 to 3.
        For i = 0 To dtBanco.Rows.Count - 2
            hoja1.Cells(4, 1) = "Proceso: " & dtBanco.Rows(i).Item("CONCEPTO")
            hoja1.Cells(5, 8) = " "
            hoja1.Cells(6, 1) = "Nro"
            hoja1.Cells(6, 2) = "Nombre"
            hoja1.Cells(6, 3) = "Cuenta"
            hoja1.Cells(6, 4) = "Mod."
            hoja1.Cells(6, 5) = "Su."
            hoja1.Cells(6, 6) = "Mda."
            hoja1.Cells(6, 7) = "Importe"
            filaarchivo += 1
            filaexcel += 1
            item = item + 1
            hoja1.Cells(filaarchivo, 1) = item
            hoja1.Cells(filaarchivo, 2) = (dtBanco.Rows(i).Item("PRIMERAPELLIDO") & " " & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & "," & dtBanco.Rows(i).Item("PRIMERNOMBRE") & _
             " " & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & "")
            hoja1.Cells(filaarchivo, 3) = dtBanco.Rows(i).Item("NUMERODECUENTA")
            hoja1.Cells(filaarchivo, 4) = "CA"
            hoja1.Cells(filaarchivo, 5) = "25"
            hoja1.Cells(filaarchivo, 6) = "Gs."
            hoja1.Cells(filaarchivo, 7) = dtBanco.Rows(i).Item("IMPORTEEMPLEADO")
            hoja1.Cells(filaarchivo, 8) = " "
        Next
        ' The footer continues below the last employee row, using cells holding a single space as
        ' spacers. After employees on rows 7 to 9, the authorization text falls on rows 11 and 12,
        ' the reference on 14, the dashes on 17 and the signature caption on 18.
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 8) = " "
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 1) = "Autorizamos al Sudameris Bank a Debitar nuestra cuenta 25-1598481 el importe total "
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 1) = "de Gs.: " & importe & " -- y acreditar a las " & cantidad & " cuentas con sus respectivos importes detallados mas arriba"
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 8) = " "
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 1) = "Referencia: " & referencia
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 8) = " "
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 8) = " "
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 4) = "---------------------"
        filaarchivo += 1
        hoja1.Cells(filaarchivo, 4) = "Firma Autorizada"
        hoja1.Application.Visible = False
        ' The file name is the chosen folder plus the batch reference, with no extension given, so
        ' the saved format follows Excel's defaults.
        hoja1.SaveAs(fileName & "\" & "Excel Sudameris " & referencia)
        libro1.Close()
        excel1.Quit()
    End Sub
    ''' <summary>
    ''' condicion always stays empty. The other two fragments each start with AND so they can be
    ''' appended to an existing WHERE clause. Start times of 00:00:00 and end times of 23:59:59 make
    ''' both ends of the range include the whole day, and with both dates empty neither fragment
    ''' adds a filter.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        'si se quiere un rango hay que setear las dos fechas
        'si solo se quiere la primera, entonces hay que setear solo la primera
        'si solo se quiere la segunda, entonces hay que setear solo la segunda
        condicioncompra = ""
        condicioncobro = ""

        ' The three If blocks below cover mutually exclusive cases: both dates, only the start, or
        ' only the end.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "

        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "

        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

    End Sub

    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
            Return
        End If
        ArmarCondicion()

        Dim ruta As String
        Dim bdd As New FolderBrowserDialog
        bdd.Description = "Seleccione una carpeta para exportar el Archivo"
        bdd.RootFolder = Environment.SpecialFolder.Desktop

        ' Cancelling the folder dialog aborts before any query runs.
        If bdd.ShowDialog() = DialogResult.OK Then
            ruta = bdd.SelectedPath
            bdd.Dispose()
        Else
            Mensaje("Seleccione una carpeta para exportar el Archivo")
            Return
        End If

        ' The buffer is cleared so a second export does not append to the previous file's text.
        archivo.Clear()

        Dim NumTipoPago As Long
        ' The payment type number passed to the report is obtained through funcion.Validar_Tabla
        ' over the TIPOPAGO table with code DBSU and the current company.
        NumTipoPago = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "DBSU", EmpCodigo)

        dtBanco = informe.infGeneraTxtSudamerisPAGOSIPAP(condicion, condicioncompra, condicioncobro, Fecha2.FechaCadena, "", NumTipoPago)
        Dim referencia2 As String = ""
        If dtBanco.Rows.Count = 0 Then
            Mensaje("No se recupero ningún registro")
            Return
        Else

            ' This loop runs exactly once, over the last row, and writes the batch header line
            ' first. The literal ".00" is appended to IMPORTE, so a stored 1500000 is written as
            ' 1500000.00. Fixed fields such as "N", "D", the zeros and "//" keep the positions of
            ' the layout.
            For i = dtBanco.Rows.Count - 1 To dtBanco.Rows.Count - 1
                archivo.AppendText(dtBanco.Rows(i).Item("MARCARH") & ";" & dtBanco.Rows(i).Item("CODIGOCONTRATO") & ";" & dtBanco.Rows(i).Item("EMAIL") & ";" & _
                                   dtBanco.Rows(i).Item("MONEDA") & ";" & dtBanco.Rows(i).Item("CANTIDADDOC") & ";" & dtBanco.Rows(i).Item("IMPORTE") & ".00" & ";" & "N" & ";" _
                                   & dtBanco.Rows(i).Item("FECHAPAGO") & ";" & dtBanco.Rows(i).Item("REFERENCIA") & ";" & "D" & ";" _
                                   & dtBanco.Rows(i).Item("CUENTADEBITO") & ";" & dtBanco.Rows(i).Item("SUCURSALDEBITO") & ";" & dtBanco.Rows(i).Item("MODULODEBITO") _
                                   & ";" & dtBanco.Rows(i).Item("MONEDADEBITO") & ";" & "0" & ";" & "0" & ";" & "0" & ";" & "0" & ";" & "//" & ";" & "//" & ";" & "0" & ";" & "0" & vbCrLf)

                ' The header reference is reused in each detail line and in the output file name.
                referencia2 = dtBanco.Rows(i).Item("REFERENCIA")
            Next
            ' One detail line per employee row, excluding the header row. Its third field repeats
            ' the batch reference, and the empty fields and the run of thirteen zeros hold
            ' positions in the semicolon layout.
            For i = 0 To dtBanco.Rows.Count - 2
                archivo.AppendText(dtBanco.Rows(i).Item("MARCAD") & ";" & dtBanco.Rows(i).Item("CONCEPTO") & ";" & referencia2 & ";" & dtBanco.Rows(i).Item("PAIS") _
                                   & ";" & dtBanco.Rows(i).Item("TIPODEDOCUMENTO") & ";" & dtBanco.Rows(i).Item("NUMERODOCUMENTO") & ";" & dtBanco.Rows(i).Item("PRIMERAPELLIDO") & ";" _
                                   & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & ";" & dtBanco.Rows(i).Item("PRIMERNOMBRE") & ";" & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & ";" & dtBanco.Rows(i).Item("MONEDAEMPRESA") & ";" & dtBanco.Rows(i).Item("IMPORTEEMPLEADO") & ".00" & ";" & "0000000000000" & ";" & ";" & ";" & dtBanco.Rows(i).Item("SUCURSALEMPLEADO") & ";" _
                                   & dtBanco.Rows(i).Item("TRANFERENCIASUDACODIGO") & ";" & dtBanco.Rows(i).Item("MONEDAEMPLEADO") & ";" _
                                   & "0" & ";" & dtBanco.Rows(i).Item("TRANFERENCIASUDA") & ";" & "0" & ";" _
                                   & "0" & ";" & "0" & ";" & "0" & ";" & ";" & dtBanco.Rows(i).Item("NUMERODECUENTA") & ";" & dtBanco.Rows(i).Item("REFERENCIAEMPRESA") & ";" & ";" _
                                   & "1" & ";" & ";" & ";" & dtBanco.Rows(i).Item("TRANFERENCIASISU") & vbCrLf)
            Next
            ' SelectedPath ends with a backslash when a drive root is chosen, so a separator is
            ' added only when it is missing. The result is the folder, then "Pago_Via_E-BANK", the
            ' reference and ".txt".
            If ruta.EndsWith("\") Then
                archivo.SaveFile(ruta & "Pago_Via_E-BANK" & referencia2 & ".txt", RichTextBoxStreamType.PlainText)
            Else
                archivo.SaveFile(ruta & "\Pago_Via_E-BANK" & referencia2 & ".txt", RichTextBoxStreamType.PlainText)
            End If
            Mensaje("Exportación finalizada")
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' A currency whose DECIMALES column is 0 gets no decimals; any other value takes the
    ''' amount-decimals setting in CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", CStr(MONEDA1), CStr(EmpCodigo))) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If

    End Sub

    Private Sub infLiquidacion()

    End Sub
    ''' <summary>
    ''' Each character becomes its Asc code, with the codes separated by spaces: "AB" gives "65 66".
    ''' Trim removes the trailing space, and an empty input gives an empty string.
    ''' </summary>
    Public Function ConvertStringToASCII(ByVal input As String) As String
        Dim sb As String = String.Empty
        For Each c As Char In input
            sb += Asc(c).ToString & " "
        Next
        Return sb.Trim()
    End Function

    ''' <summary>
    ''' Builds a fixed-width line by cutting or space-padding each field to its width. Only as many
    ''' fields as there are widths are used, and fewer fields than widths throws. lineWidth only
    ''' sets the builder's starting capacity, not a limit. Fields "ABCDE" and "X" with widths 3 and
    ''' 4 give "ABCX   ".
    ''' </summary>
    Private Function FormatLine(ByVal fields() As String, ByVal fieldWidths() As Integer, ByVal lineWidth As Integer) As String

        ' Create a new string to build
        Dim newLine As New System.Text.StringBuilder(lineWidth)

        ' Set up a string to hold a field
        Dim field As String

        ' Create a loop that adds fields to the string
        For x As Integer = 0 To fieldWidths.Length - 1

            ' Get a field
            field = fields(x)

            ' First, see if the field is wider than the field width
            ' If so, then grab the leftmost characters
            If field.Length > fieldWidths(x) Then
                ' Characters beyond the width are dropped from the right, keeping the leftmost
                ' ones.
                field = field.Substring(0, fieldWidths(x))

                ' If not, then pad the string with enough spaces
            Else
                field = field.PadRight(fieldWidths(x))
            End If

            ' Now add to the new line
            newLine.Append(field)

            ' Loop back around and repeat
        Next

        ' Return the new string
        Return newLine.ToString

    End Function

End Class
End Namespace
