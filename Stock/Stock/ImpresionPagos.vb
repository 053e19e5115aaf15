' Re-exports stored sales invoices to a folder the user picks, as one PDF per sale, or as a PDF
' plus an XML per sale for electronic invoices. The user fills in client, date, invoice-number and
' seller ranges and presses Mostrar. ArmarCondicion then turns those ranges into SQL fragments and
' a parameter dictionary, and MakeDatasetDetalle_Procesar uses both to fill dtDetalle, which backs
' the grid. Guardar en PDF walks dtDetalle with the shared field i. The per-sale export methods
' read the current row through that same index, so they only name files correctly when called from
' inside that loop. Window state and gradient colours are loaded from ElriVo.xml beside the
' assembly on load and written back on close.
Imports System.Data.SqlClient
Imports System.Xml
Imports SentInformes.Informes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class ImpresionPagos
    Inherits System.Windows.Forms.Form

    Dim objVentasCaja As New SentVentasCaja.VentasCaja
    ''' <summary>
    ''' Row index shared between the export loops in cmdMostrar_Click and the ImpAutofactura and
    ''' ImprimirComprobanteDE methods, which read dtDetalle.Rows(i) to build file names.
    ''' </summary>
    Dim i As Integer
    Dim tipo As Integer

    ''' <summary>
    ''' Holds the date, invoice-number, seller and electronic-comprobante filters as SQL text, each
    ''' piece starting with AND so it can be appended after a fixed WHERE; condicionCliente below
    ''' holds only the client range. ArmarCondicion rebuilds both on every query.
    ''' </summary>
    Dim condicion As String
    Dim condicionCliente As String
    ''' <summary>
    ''' Maps each named placeholder used in condicion and condicionCliente to its text box value.
    ''' Every key is refilled on each ArmarCondicion call, even when its fragment is left out, and
    ''' all of them are attached to the command.
    ''' </summary>
    Dim parametrosCondicion As New Dictionary(Of String, String)

    Dim orden As String
    Dim canDecimales As Long
    ''' <summary>
    ''' Colour names picked in the colour controls; they are assigned only in ColorChanged, and
    ''' _Closing writes them back to the config file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Comprobante code looked up for the sale currently being exported and passed to the print
    ''' routines.
    ''' </summary>
    Dim comprobanteFactura As String
    Dim dtimpresion As New DataTable
    ''' <summary>
    ''' Built by MakeTableDetalle in _Load; it must exist before Limpiar runs, since Limpiar clears
    ''' its rows.
    ''' </summary>
    Dim dtDetalle As DataTable
    Dim newRow As DataRow
    Dim ser As BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim sql2 As String
    Dim da As SqlDataAdapter
    Dim sentFuncion As New Funcion.Funcion

    Dim sentdetpc As New SentDetallePc.DetPc
    ''' <summary>
    ''' Report file name without extension; ImpAutofactura appends ".rpt" to build the path it
    ''' loads.
    ''' </summary>
    Dim nombrereport As String
    ''' <summary>
    ''' Cleared before each export and, when a discount confirmation is shown, set to the trimmed
    ''' upper-case answer.
    ''' </summary>
    Dim sino As String
    ''' <summary>
    ''' When greater than zero, each export first shows the discount confirmation dialog.
    ''' </summary>
    Dim porcen As Decimal
    Dim dr As SqlDataReader

    Dim archivo As New RichTextBox
    Private dtImpresionFacturas As DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Repaints so the gradient uses the new colour, and records both colour names so _Closing can
    ''' persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Any
    ''' drawing error is swallowed. If the brush cannot be created, gradient stays Nothing and the
    ''' Finally block skips Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradient As System.Drawing.Brush

        Try
            gradient = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradient, Me.ClientRectangle)
        Catch

        Finally
            If Not gradient Is Nothing Then gradient.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so the form is repainted after every size
    ''' change.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies saved settings for this form from the configuration/Usuario section. An add element
    ''' whose key equals the form Name sets the window state: "1" maximizes, any other value
    ''' restores normal size. Keys Name &amp; "Color1" and Name &amp; "Color2" set the gradient
    ''' colours by colour name. For example, key "ImpresionPagosColor1" with value "Navy" makes
    ''' TopLeftColor navy.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Reflection.Assembly
        Dim ruta As String
        Dim path As String

        asm = Reflection.Assembly.GetExecutingAssembly()
        path = asm.Location
        ruta = path

        ruta = System.IO.Path.GetDirectoryName(path)

        ' ElriVo.xml must sit next to the executing assembly and contain configuration/Usuario.
        ' If it does not, loading or the For Each throws and the form fails to load.
        Dim Fl As New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim Xml As New XmlDocument
        Dim nodo As XmlNode
        Xml.Load(Fl.FullName)
        ' Only add elements are examined. Each one must carry both key and value attributes,
        ' because GetNamedItem returns Nothing for a missing attribute and reading .Value then
        ' throws.
        For Each nodo In Xml.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones. Only add elements that already exist for this form's keys are
    ''' updated, and none are created, so a key missing from the file is never saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Reflection.Assembly
        Dim ruta As String
        Dim path As String

        asm = Reflection.Assembly.GetExecutingAssembly()
        path = asm.Location
        ruta = path

        ruta = System.IO.Path.GetDirectoryName(path)

        Dim Fl As New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim Xml As New XmlDocument
        Dim nodo As XmlNode

        Xml.Load(Fl.FullName)
        For Each nodo In Xml.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized saves "1"; Normal and Minimized both save "0", so a form
                    ' closed while minimized reopens at normal size.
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
        ' Rewrites the whole configuration file in place with the updated values.
        Xml.Save(Fl.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto and closes the form when the pressed character is
    ''' Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)
        If k = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every filter box and label, empties dtDetalle and hides the grid. Rows are cleared
    ''' before Autoimpresor is set to checked. If that change raises Autoimpresor_CheckedChanged,
    ''' the handler finds no rows and does not rerun the query.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox46.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label9.Text = ""
        Label11.Text = ""
        Label16.Text = ""
        Label17.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        dtDetalle.Rows.Clear()
        dgDetalle.Visible = False
        FlatCheckBox1.Checked = True
        Autoimpresor.Checked = True
        ' Makes the first client box the active control so typing starts at the lower client
        ' bound.
        Me.ActiveControl = TextBox3
        TextBox3.Focus()
        TextBox3.Select()
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, and subscribes Salir to KeyPress. Calling Texto more than once
    ''' would subscribe Salir again, so it is called only from _Load.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Re-Impresión de Facturas de Ventas"

        Label2.Text = "Desde Cliente*"
        Label3.Text = "Hasta Cliente*"

        Label4.Text = "Desde Fecha de Venta*"
        Label5.Text = "Hasta Fecha de Venta*"

        FlatCheckBox1.Text = "Título en Todas las Páginas"

        cmdmostrar1.Text = "&Mostrar"
        cmdMostrar.Text = "&Guardar en PDF"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdmostrar1, "Muestra los datos a reimprimir")
        Tool1.SetToolTip(cmdMostrar, "Guardará en Formato PDF")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' The order matters: the table is created before Limpiar clears it, and Configuraciones runs
    ''' after Limpiar so the saved window state and colours override the designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgDetalle.Visible = False
        MakeTableDetalle()
        Texto()
        Limpiar()
        Configuraciones()
        Label1.Font = New Font("Algerian", 20, FontStyle.Bold)
    End Sub
    ''' <summary>
    ''' Rebuilds the filters, refills dtDetalle and restyles the grid, then always leaves the grid
    ''' hidden; cmdmostrar1_Click decides whether to show it. Errors are reported in a message box,
    ''' not passed to the caller.
    ''' </summary>
    Private Sub Procesar()
        Call ArmarCondicion()
        Try
            dtDetalle.Rows.Clear()

            MakeDatasetDetalle_Procesar(TextBox3.Tag, TextBox4.Tag, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, condicionCliente)
            MakeStyleDetalle()

            ' With rows, the grid is bound and its current cell moves to the last row; for 5 rows
            ' that is cell (4, 0). With no rows, the styles and binding are removed so old data
            ' does not stay visible.
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = dtDetalle
                Dim numFilas As Integer = dtDetalle.Rows.Count - 1
                Dim DataCell As New DataGridCell(numFilas, 0)
                dgDetalle.CurrentCell = DataCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

            If dtDetalle.Rows.Count > 0 Then
                Principal.Mensaje("Facturas Procesadas...")
            Else
                Principal.Mensaje("No se procesó ninguna Factura. Favor verificar el Código del Cliente o el Rango de Fecha.")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        dgDetalle.Visible = False
    End Sub
    ''' <summary>
    ''' Runs two queries on one command. The first collects the codes of the matching sales. Joining
    ''' VENTASDETALLE yields one row per detail line, and GROUP BY collapses these to one row per
    ''' sale. The second query loads one summary row per listed sale into dtDetalle. If nothing
    ''' matches, the second query is skipped and dtDetalle stays empty. The connection is always
    ''' closed in Finally, even when a query fails.
    ''' </summary>
    Private Sub MakeDatasetDetalle_Procesar(ByVal desdeCliente As Long, ByVal hastaCliente As Long, ByVal desdefecha As String, ByVal hastafecha As String, ByVal condicion As String, ByVal condicionCliente As String)
        Dim ser As New BD.ABD
        Dim sqlc As New SqlConnection
        Dim cmd As New SqlCommand
        sqlc = ser.Abrir
        Dim sql As String = ""
        Dim sql1 As String = ""
        Dim dr As SqlDataReader
        Dim i, cont As Integer
        Dim Saldo As Decimal
        Dim codcliente As String
        Dim numcliente As Integer

        Saldo = 0
        sql = ""

        ' The filter text from ArmarCondicion is appended right after the fixed conditions, which
        ' works because each fragment begins with AND.
        sql = " SELECT " & vbCrLf _
        & " V.CODVENTA AS CODVENTA " & vbCrLf _
        & " FROM VENTAS V " & vbCrLf _
        & " INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " & vbCrLf _
        & " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " & vbCrLf _
        & " INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf _
        & " INNER JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf _
        & " WHERE V.CODEMPRESA = " & EmpCodigo & " " & vbCrLf _
        & " AND V.ESTADO = 0 " & vbCrLf _
        & " " & condicion & vbCrLf _
        & " " & condicionCliente & vbCrLf _
        & " GROUP BY V.CODVENTA,V.NUMVENTA " & vbCrLf _
        & " ORDER BY CODVENTA " & vbCrLf

        Try
            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            ' Parameters are attached once, before the first query. The same command object runs
            ' the second query, which carries the same filter fragments, so they keep their
            ' values.
            For Each parametro As KeyValuePair(Of String, String) In parametrosCondicion
                cmd.Parameters.AddWithValue(parametro.Key, parametro.Value)
            Next
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            cont = 1

            Dim codventa As String = ""
            While dr.Read
                If dr.HasRows = False Then Exit While
                codventa = codventa & dr("CODVENTA") & ", "
            End While

            dr.Close()

            ' Builds the list used in the second query's IN clause. Sales 10 and 12 give "10, 12,
            ' ", and the Substring drops the final ", " to leave "10, 12".
            If codventa <> "" Then
                codventa = codventa.Substring(0, codventa.Length - 2)

            sql1 = ""

            ' Because the query groups only by CODVENTA, each column is wrapped in MAX. IMPORTE is
            ' ((exenta + gravada + IVA) - descuento) times COTIZACION1, rounded to 0 decimals; for
            ' example (100000 + 0 + 10000 - 5000) * 1 = 105000. CONVERT style 103 gives the date
            ' as dd/mm/yyyy text. MODALIDADPAGO 1 becomes 'Credito', and any other value,
            ' including NULL, becomes 'Contado'.
            sql1 = " SELECT " & vbCrLf _
            & " MAX(V.CODVENTA) AS CODVENTA, MAX(RTRIM(LTRIM(V.NUMVENTA))) AS NUMVENTA, " & vbCrLf _
            & " MAX(V.CODCLIENTE) AS CODCLIENTE, MAX(RTRIM(ISNULL(CL.NUMCLIENTE, ''))) AS NUMCLIENTE, " & vbCrLf _
            & " MAX(ISNULL(RTRIM(CL.APELLIDO) + ', ' + RTRIM(CL.NOMBRE), '')) AS APELLIDO_Y_NOMBRE, " & vbCrLf _
            & " MAX(ROUND(((V.TOTALEXENTA + V.TOTALGRAVADA + V.TOTALIVA) - (V.TOTALDESCUENTO)) * V.COTIZACION1,0)) AS IMPORTE, " & vbCrLf _
            & " MAX(CONVERT(VARCHAR, V.FECHAVENTA, 103)) AS FECHAVENTA, " & vbCrLf _
            & " CASE MAX(ISNULL(V.MODALIDADPAGO,0)) WHEN 1 THEN 'Credito' ELSE 'Contado' END AS MODALIDADPAGO  " & vbCrLf _
            & " FROM VENTAS V " & vbCrLf _
            & " INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " & vbCrLf _
            & " INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE " & vbCrLf _
            & " INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf _
            & " INNER JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf _
            & " WHERE V.CODEMPRESA = " & EmpCodigo & " " & vbCrLf _
            & " AND V.ESTADO = 0 " & vbCrLf _
            & " AND V.CODVENTA IN (" & codventa & ") " & vbCrLf _
            & " " & condicion & vbCrLf _
            & " " & condicionCliente & vbCrLf _
            & " GROUP BY V.CODVENTA " & vbCrLf _
            & " ORDER BY FECHAVENTA ASC --CODVENTA " & vbCrLf

            cmd.CommandText = sql1
            ' Raises the timeout only for this second query; the first query ran with the
            ' command's default timeout.
            cmd.CommandTimeout = 999999
            dr = cmd.ExecuteReader
            While dr.Read

                ' Counts how often the client number changes between consecutive rows. codcliente
                ' holds the previous row's number and is refreshed at the end of each pass, so
                ' clients 7, 7, 9 raise numcliente once.
                If dr("NUMCLIENTE").ToString.Trim <> "" Then
                    If cont = 1 Then
                        codcliente = dr("NUMCLIENTE")
                    Else
                        If dr("NUMCLIENTE") <> codcliente Then
                            numcliente = numcliente + 1
                        End If
                    End If
                Else
                    If cont = 1 Then
                        codcliente = dr("NUMCLIENTE")
                    Else
                        If dr("NUMCLIENTE") <> codcliente Then
                            numcliente = numcliente + 1
                        End If
                    End If
                End If

                ' The row is added first and then filled by index cont - 1. That index is the new
                ' row only because Procesar cleared dtDetalle before this call and cont starts at
                ' 1.
                newRow = dtDetalle.NewRow
                newRow("LIN") = cont

                dtDetalle.Rows.Add(newRow)

                ' CLIENTE and APELLIDO_Y_NOMBRE are filled only for clients with a non-blank
                ' number; otherwise both stay DBNull.
                If dr("NUMCLIENTE").ToString.Trim <> "" Then
                    dtDetalle.Rows(cont - 1)("CLIENTE") = dr("NUMCLIENTE")
                    dtDetalle.Rows(cont - 1)("APELLIDO_Y_NOMBRE") = dr("APELLIDO_Y_NOMBRE")
                End If

                dtDetalle.Rows(cont - 1)("MODALIDADPAGO") = dr("MODALIDADPAGO")
                dtDetalle.Rows(cont - 1)("NUMVENTA") = dr("NUMVENTA")
                dtDetalle.Rows(cont - 1)("CODVENTA") = dr("CODVENTA")
                ' The amount is turned into text with the current culture and then rewritten with
                ' a dot as the decimal mark. Under a culture that writes "1.050,50", removing dots
                ' gives "1050,50" and the comma swap gives "1050.50".
                Dim importe As String = dr("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")
                dtDetalle.Rows(cont - 1)("IMPORTE") = importe
                dtDetalle.Rows(cont - 1)("FECHAVENTA") = dr("FECHAVENTA")
                dtDetalle.Rows(cont - 1)("CODCLIENTE") = dr("CODCLIENTE")
                cont = cont + 1
                codcliente = dr("NUMCLIENTE")
            End While
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Sub

    ''' <summary>
    ''' Exports every listed sale, sending electronic invoices to ImprimirComprobanteElectronico and
    ''' the rest to ImprimirAutoComprobante. The loop drives the field i, which the export methods
    ''' use to read the current row. A sale is exported only when its code differs from the previous
    ''' exported one. If the folder box is still empty after the first attempt, because the user
    ''' cancelled the folder dialog, the loop stops at once.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim compaCodventa As String
        Dim pc As String
        Dim compaCodventaAuto As String

        If Electronicas.Checked = True Then
            If Validaciones() = True Then
                nombrereport = "impFacturaNuevoFormato2"
                For i = 0 To dtDetalle.Rows.Count - 1
                    pc = dtDetalle.Rows(i)("CODVENTA")
                    ' The comprobante code for each sale comes from sentFuncion.Descripcion_Tabla
                    ' and is used in the printer lookup of the export method.
                    comprobanteFactura = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", pc, EmpCodigo)
                    If pc <> compaCodventa Then
                        ImprimirComprobanteElectronico(pc, comprobanteFactura)
                        If Me.TextBox46.Text = "" Then Exit For
                        compaCodventa = pc
                    End If
                Next
            End If
        Else

            If Validaciones() = True Then
                nombrereport = "impFacturaNuevoFormato2"
                Dim compaCodventa1 As String
                For i = 0 To dtDetalle.Rows.Count - 1
                    compaCodventa1 = dtDetalle.Rows(i)("CODVENTA")
                    comprobanteFactura = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", compaCodventa1, EmpCodigo)
                    If compaCodventa1 <> compaCodventaAuto Then
                        ImprimirAutoComprobante(compaCodventa1, comprobanteFactura)
                        If Me.TextBox46.Text = "" Then Exit For
                        compaCodventaAuto = compaCodventa1
                    End If
                Next
            End If

        End If
        ' The grid is hidden again after exporting, and focus moves to Limpiar to start a new
        ' search.
        dgDetalle.Visible = False
        cmdLimpiar.Focus()
    End Sub

    ''' <summary>
    ''' Stores the chosen folder in TextBox46 only when the dialog returns OK. Cancelling keeps the
    ''' previous text, which is empty whenever the callers open this dialog.
    ''' </summary>
    Private Sub BuscarDireccion()
        Me.FolderBrowserDialog1.Description = "Exportar a: "
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.FolderBrowserDialog1.ShowNewFolderButton = True

        If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.TextBox46.Text = Me.FolderBrowserDialog1.SelectedPath
        End If
        If Me.TextBox46.Text = "" Then
            Principal.Mensaje("No ha Seleccionado directorio para exportar")
            ' This leaves only BuscarDireccion; callers check the box after it returns.
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Asks for a folder if none is set and optionally confirms the discount. If nomImpresora is
    ''' empty, it looks up a printer name with sentdetpc.Ultimo. Lookup errors are swallowed. Once
    ''' nomImpresora holds a name, later sales skip the lookup. Without a printer name the sale is
    ''' not exported.
    ''' </summary>
    Private Sub ImprimirAutoComprobante(ByVal codVenta As String, ByVal codComprobante As String)

        If Me.TextBox46.Text = "" Then Call Me.BuscarDireccion()
        If Me.TextBox46.Text = "" Then Exit Sub

        Principal.Mensaje("Exportando formato Factura")
        sino = ""
        If porcen > 0 Then
            confirmarImpresiondescuento()
        End If

        If nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(codComprobante, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    ' When the reader returns several rows, the last row's impresora wins.
                    While dr.Read
                        nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
        End If

        If nomImpresora = "" Then
            Principal.Mensaje("No ha seleccionado una impresora")
            Exit Sub
        Else
            ImpAutofactura(nomImpresora, codVenta)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as ImprimirAutoComprobante, except the export is handed to ImprimirComprobanteDE,
    ''' which also writes the XML.
    ''' </summary>
    Private Sub ImprimirComprobanteElectronico(ByVal codVenta As String, ByVal codComprobante As String)

        If Me.TextBox46.Text = "" Then Call Me.BuscarDireccion()
        If Me.TextBox46.Text = "" Then Exit Sub

        Principal.Mensaje("Exportando formato Factura Electronica")
        sino = ""
        If porcen > 0 Then
            confirmarImpresiondescuento()
        End If

        If nomImpresora = "" Then
            Try
                dr = sentdetpc.Ultimo(codComprobante, IpMaquina, EmpCodigo, SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr("impresora")
                    End While
                Catch
                Finally
                    dr.Close()
                End Try
            Catch
            End Try
        End If

        If nomImpresora = "" Then
            Principal.Mensaje("No ha seleccionado una impresora")
            Exit Sub
        Else
            ImprimirComprobanteDE(nomImpresora, codVenta)
        End If
    End Sub
    ''' <summary>
    ''' Shows the confirmation dialog modally and stores its trimmed upper-case answer in sino. The
    ''' text is read before Dispose, which releases the dialog's controls.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim frmmens As New frmMensajeImprimeDesc
        sino = ""
        frmmens.TextBox19.Focus()
        frmmens.ShowDialog()
        sino = frmmens.TextBox19.Text.Trim.ToUpper
        frmmens.Dispose()
    End Sub
    ''' <summary>
    ''' Loads the .rpt named by nombrereport from the application folder, fills it from sentInforme
    ''' using the DsBalance.xsd schema, and exports it as a PDF into the folder in TextBox46. The
    ''' file name comes from dtDetalle row i, not from codVenta, so i must point at the row of the
    ''' sale being exported.
    ''' </summary>
    Public Sub ImpAutofactura(ByVal nomImpresora As String, ByVal codVenta As String)

        Dim sistemaFuncion As New Funcion.Sistema
        Dim sentInforme As New SentInformes.Informes
        Dim strQuery As String
        Dim strApp As String
        strApp = sistemaFuncion.AppPath(False)

        ' When the application path ends in "bin", the last four characters ("\bin") are removed
        ' so the report and schema are found one level up; "C:\App\bin" becomes "C:\App".
        If strApp.Substring(strApp.Length - 3, 3) = "bin" Then
            strApp = strApp.Substring(0, strApp.Length - 4)
        End If

        strQuery = strApp

        strQuery = strQuery + "\" + nombrereport + ".rpt"
        Dim rptdoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument()  'Variable para cargar el archivo rpt 
        rptdoc.Load(strQuery) 'Cargar el archivo rpt especificado 

        strApp = strApp + "\DsBalance.xsd"

        rptdoc.SetDataSource(sentInforme.impFacturaNuevoFormato(strApp, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codVenta, canDecimales))

        Dim nombreArchivo As String = ""
        Dim NroFactura As String = ""
        Dim fechaFactura As String = ""
        Dim cliente As String = ""
        Dim rutaArchivoTXT As String = ""
        Dim rutaArchivoPDF As String = ""

        NroFactura = Me.dtDetalle.Rows(i)("NUMVENTA")
        fechaFactura = Me.dtDetalle.Rows(i)("FECHAVENTA")
        ' The dd/mm/yyyy date contains slashes, which cannot appear in a file name, so they become
        ' dashes.
        fechaFactura = fechaFactura.Replace("/", "-")

        cliente = Me.dtDetalle.Rows(i)("APELLIDO_Y_NOMBRE")
        ' Produces names such as "FechaVenta DD-MM-YYYY - Factura Nº <number> - Cliente <surname,
        ' name>". The following Substring removes the trailing space added here.
        nombreArchivo = "FechaVenta " & fechaFactura & " - Factura Nº " & NroFactura & " - Cliente " & cliente & " "
        nombreArchivo = nombreArchivo.Substring(0, nombreArchivo.Length - 1)
        rutaArchivoPDF = nombreArchivo & ".pdf"
        rutaArchivoTXT = sentFuncion.ExportToPDF(rptdoc, rutaArchivoPDF, TextBox46.Text)
        ' The report document is closed and disposed after each sale, so every export loads a
        ' fresh one.
        rptdoc.Close()
        rptdoc.Dispose()
        Principal.Mensaje("Exportación finalizada")
    End Sub
    ''' <summary>
    ''' Uses the impFactuElec report class rather than loading an .rpt file. It fetches the stored
    ''' XML for the sale with recuperarxmld and writes two files that share one base name: the XML
    ''' first, then the PDF. Like ImpAutofactura, it takes the file name from dtDetalle row i.
    ''' </summary>
    Public Sub ImprimirComprobanteDE(ByVal nomImpresora As String, ByVal codVenta As String)

        Dim sistemaFuncion As New Funcion.Sistema
        Dim sentInforme As New SentInformes.Informes
        Dim strApp As String
        strApp = sistemaFuncion.AppPath(False)

        If strApp.Substring(strApp.Length - 3, 3) = "bin" Then
            strApp = strApp.Substring(0, strApp.Length - 4)
        End If

        strApp = strApp + "\DsBalance.xsd"

        Dim rptdoc As New impFactuElec

        rptdoc.SetDataSource(sentInforme.ImpfacturaautoimpresorDE(strApp, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codVenta, canDecimales, "", "", "", "", 0))

        Dim contenidoXml As String = sentInforme.recuperarxmld(codVenta)
        Dim nombreArchivo As String = ""
        Dim NroFactura As String = ""
        Dim fechaFactura As String = ""
        Dim cliente As String = ""
        Dim retornoexportpdf As String = ""
        Dim rutaArchivoPDF As String = ""
        Dim retornoexportxml As String
        Dim rutaArchivoXML As String

        NroFactura = Me.dtDetalle.Rows(i)("NUMVENTA")
        fechaFactura = Me.dtDetalle.Rows(i)("FECHAVENTA")
        fechaFactura = fechaFactura.Replace("/", "-")
        cliente = Me.dtDetalle.Rows(i)("APELLIDO_Y_NOMBRE")
        fechaFactura = fechaFactura.Replace("/", "-")
        ' Overwrites the name read above, so these file names carry the client number from the
        ' CLIENTE column, such as "Cliente 1234".
        cliente = Me.dtDetalle.Rows(i)("CLIENTE")

        nombreArchivo = "FechaVenta " & fechaFactura & " - Factura Nº " & NroFactura & " - Cliente " & cliente & " "
        nombreArchivo = nombreArchivo.Substring(0, nombreArchivo.Length - 1)
        rutaArchivoPDF = nombreArchivo & ".pdf"
        rutaArchivoXML = nombreArchivo & ".xml"

        retornoexportxml = sentFuncion.ExportXMLToFile(contenidoXml, rutaArchivoXML, TextBox46.Text)
        retornoexportpdf = sentFuncion.ExportToPDF(rptdoc, rutaArchivoPDF, TextBox46.Text)
        rptdoc.Close()
        rptdoc.Dispose()
        Principal.Mensaje("Exportación finalizada")

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Enter moves to Fecha2, and the asterisk (code 42) shows the date control's message.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If k = Keys.Enter Then
            Fecha2.Focus()
        End If
        If k = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If k = Keys.Enter Then
            TextBox5.Focus()
        End If
        If k = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Characters missing from Principal.StringCadena are zeroed and swallowed through e.Handled.
    ''' The asterisk reaches the client search only when StringCadena contains it. A chosen client
    ''' fills Tag with its key, Text with its number and Label9 with its description.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = Keys.Enter Then
                TextBox4.Focus()
            End If
        End If
        If k = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label9.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper client bound, handled the same way as TextBox3; Enter moves on to Fecha1 and the found
    ''' description goes to Label11.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = Keys.Enter Then
                Fecha1.Focus()
            End If
        End If
        If k = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label11.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys move between filter fields in screen order; marking the key handled keeps the
    ''' date control from also acting on it.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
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
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()

        End Select
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' If Fecha2 is left empty, it is filled with today's date, so the upper date bound defaults to
    ''' today.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString()
        End If
    End Sub
    ''' <summary>
    ''' Shows the client description for the typed number, then the result of checking the lower and
    ''' upper client numbers against each other.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(sentFuncion.descripcion_rango(TextBox3, Label9, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Principal.Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Principal.Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Principal.Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))

    End Sub
    ''' <summary>
    ''' Only checks date order, and only when both dates are present; Fecha1 on the 10th and Fecha2
    ''' on the 5th return False and move focus back to Fecha2. Other ranges are not checked here.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La Fecha Hasta debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' For each range pair, both values give a between-style condition, one value gives a single
    ''' bound, and two empty boxes give no condition. Dates go into the SQL as literal text
    ''' stretched to whole days. Invoice numbers, sellers and clients go through the parameters, and
    ''' client numbers are compared after CAST to NUMERIC.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionCliente = ""

        parametrosCondicion.Clear()
        ' Invoice and seller values are trimmed but client values are not. The length checks below
        ' test the untrimmed text, so a box holding only spaces still adds its condition, with an
        ' empty parameter value.
        parametrosCondicion("@numventaDesde") = TextBox5.Text.Trim
        parametrosCondicion("@numventaHasta") = TextBox6.Text.Trim
        parametrosCondicion("@vendedorDesde") = TextBox8.Text.Trim
        parametrosCondicion("@vendedorHasta") = TextBox7.Text.Trim
        parametrosCondicion("@clienteDesde") = TextBox3.Text
        parametrosCondicion("@clienteHasta") = TextBox4.Text

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' With both dates set, this appends ">= '<Fecha1> 00:00:00'" and "<= '<Fecha2>
            ' 23:59:59'", so sales on either end date are included.
            condicion = condicion & " AND V.FECHAVENTA  >= " & "CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= " & "CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & " AND V.FECHAVENTA >= " & "CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & " AND V.FECHAVENTA <= " & "CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If TextBox5.Text.Length > 0 And TextBox6.Text.Length > 0 Then
            condicion = condicion & " AND V.NUMVENTA >= @numventaDesde AND V.NUMVENTA <= @numventaHasta "
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length > 0 Then
            condicion = condicion & " AND V.NUMVENTA <= @numventaHasta "
        End If
        If TextBox5.Text.Length > 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & " AND V.NUMVENTA >= @numventaDesde "
        End If

        If TextBox8.Text.Length > 0 And TextBox7.Text.Length > 0 Then
            condicion = condicion & " AND VEN.NUMVENDEDOR >= @vendedorDesde AND VEN.NUMVENDEDOR <= @vendedorHasta "
        End If
        If TextBox8.Text.Length = 0 And TextBox7.Text.Length > 0 Then
            condicion = condicion & " AND VEN.NUMVENDEDOR <= @vendedorHasta "
        End If
        If TextBox8.Text.Length > 0 And TextBox7.Text.Length = 0 Then
            condicion = condicion & " AND VEN.NUMVENDEDOR >= @vendedorDesde "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicionCliente = condicionCliente & "AND CAST(CL.NUMCLIENTE AS NUMERIC) >= @clienteDesde AND CAST(CL.NUMCLIENTE AS NUMERIC) <= @clienteHasta "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicionCliente = condicionCliente & "AND CAST(CL.NUMCLIENTE AS NUMERIC) >= @clienteDesde "
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicionCliente = condicionCliente & "AND CAST(CL.NUMCLIENTE AS NUMERIC) <= @clienteHasta "
        End If
        ' Limits the list to electronic comprobante types; a NULL CODCOMPROBANTESET counts as 0
        ' and is left out.
        If Electronicas.Checked = True Then
            condicion = condicion & " AND ISNULL(TC.CODCOMPROBANTESET,0)=1 "
        End If
    End Sub
    ''' <summary>
    ''' The MappingName must equal the DataTable name set in MakeTableDetalle, or the style is
    ''' ignored. CODVENTA and CODCLIENTE get no column style and stay hidden. The header colour
    ''' follows BottomRightColor at call time. Old styles are cleared so repeated queries do not
    ''' stack them.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim gridDataTableDetalle As New DataGridTableStyle
        gridDataTableDetalle.MappingName = "dtDetalle"
        gridDataTableDetalle.AlternatingBackColor = Color.LightGray
        gridDataTableDetalle.AllowSorting = False
        gridDataTableDetalle.ReadOnly = True

        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "LIN"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 30
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CLIENTE"
        TextCol.HeaderText = "Cód.Cliente"
        TextCol.Width = 80
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "APELLIDO_Y_NOMBRE"
        TextCol.HeaderText = "Apellido_Y_Nombre"
        TextCol.Width = 250
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "MODALIDADPAGO"
        TextCol.HeaderText = "Modalidad"
        TextCol.Width = 80
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMVENTA"
        TextCol.HeaderText = "Nro. Factura"
        TextCol.Width = 100
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "IMPORTE"
        TextCol.HeaderText = "Importe"
        TextCol.Width = 80
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHAVENTA"
        TextCol.HeaderText = "FechaVenta"
        TextCol.Width = 80
        gridDataTableDetalle.GridColumnStyles.Add(TextCol)

        gridDataTableDetalle.SelectionBackColor = Color.PaleGreen
        gridDataTableDetalle.HeaderBackColor = BottomRightColor.Color

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(gridDataTableDetalle)
    End Sub

    ''' <summary>
    ''' LIN is numeric and every other column is text; IMPORTE holds the dot-decimal text built in
    ''' MakeDatasetDetalle_Procesar, and CODVENTA drives the export loop.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()

        Dim colLIN As New DataColumn("LIN", GetType(Long))
        Dim colCliente As New DataColumn("CLIENTE", GetType(String))
        Dim colNombreApellido As New DataColumn("APELLIDO_Y_NOMBRE", GetType(String))
        Dim colModalidad As New DataColumn("MODALIDADPAGO", GetType(String))
        Dim colNroventa As New DataColumn("NUMVENTA", GetType(String))
        Dim colImporte As New DataColumn("IMPORTE", GetType(String))
        Dim colFechaventa As New DataColumn("FECHAVENTA", GetType(String))
        Dim colcodventa As New DataColumn("CODVENTA", GetType(String))
        Dim colcodcliente As New DataColumn("CODCLIENTE", GetType(String))

        dtDetalle.Columns.Add(colLIN)
        dtDetalle.Columns.Add(colCliente)
        dtDetalle.Columns.Add(colNombreApellido)
        dtDetalle.Columns.Add(colModalidad)
        dtDetalle.Columns.Add(colNroventa)
        dtDetalle.Columns.Add(colImporte)
        dtDetalle.Columns.Add(colFechaventa)
        dtDetalle.Columns.Add(colcodventa)
        dtDetalle.Columns.Add(colcodcliente)
    End Sub

    ''' <summary>
    ''' The query runs only when at least one client box has a value. Otherwise any rows already
    ''' loaded are shown again unchanged. The grid appears and focus moves to the export button only
    ''' when rows exist.
    ''' </summary>
    Private Sub cmdmostrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdmostrar1.Click
        If TextBox3.Text <> "" Or TextBox4.Text <> "" Then
            Procesar()
        End If
        If dtDetalle.Rows.Count > 0 Then
            dgDetalle.Visible = True
            dgDetalle.BringToFront()
            cmdMostrar.Focus()
        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    ''' <summary>
    ''' When a list is already loaded, toggling reruns Mostrar so the list is rebuilt with the
    ''' current filters.
    ''' </summary>
    Private Sub Autoimpresor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Autoimpresor.CheckedChanged
        If dtDetalle.Rows.Count > 0 Then
            cmdmostrar1_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' When a list is already loaded, the query reruns, so the electronic-only filter in
    ''' ArmarCondicion is applied or dropped at once.
    ''' </summary>
    Private Sub Electronicas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Electronicas.CheckedChanged
        If dtDetalle.Rows.Count > 0 Then
            cmdmostrar1_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Lower seller bound: filtered through StringCadena like the client boxes, with the asterisk
    ''' opening the seller search; Enter moves to the upper seller box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = Keys.Enter Then
                TextBox7.Focus()
            End If
        End If
        If k = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound: the same seller search, with the description shown in Label17; Enter
    ''' moves focus to the Mostrar button.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = Keys.Enter Then
                cmdmostrar1.Focus()
            End If
        End If
        If k = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label17.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The invoice-number boxes apply no character filter; Enter only moves to the next field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If k = Keys.Enter Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        If k = Keys.Enter Then
            TextBox8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Down from the upper seller box wraps to the first client box, closing the arrow-key cycle
    ''' over the filter fields.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
End Class
End Namespace
