' Handles the purchase form's lookups, keyboard navigation, instalment grid and printing. Every
' lookup helper works the same way. It resets MdBuscador.Campo_clave_tablas to 0, fills the shared
' search fields (CodigoBus, DescripcionBus, NumCodigoBus, NombretablaBus) and shows a modal
' dialog. It then copies the chosen key back into MdBuscador, so a cancelled dialog leaves 0. The
' text-box key handlers open these lookups when '*' (ASCII 42) is pressed and rebind the box to
' the NUMCODIGO column that DsRecorrerTabla returns for the chosen key. Printing pairs a
' confirmation dialog with Crystal reports filled from Impfactura or ImpEtiquetas, and closing the
' form writes window state and colours back to an XML settings file.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports Funcion.Sistema
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports SentDetallePc
Imports VbWindowsUI

Namespace stock
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the product lookup first, so the key it leaves in MdBuscador.Campo_clave_tablas is the
    ''' one used to fetch the barcode number shown in TextBox9.
    ''' </summary>
    Public Sub buscar()
        Dim myDataSet As New DataSet
        buscar_producto()
        ' Old bindings must be removed before a new Text binding is added, because WinForms
        ' rejects a second binding on the same property.
        TextBox9.DataBindings.Clear()

        myDataSet.Dispose()
        myDataSet.Clear()

        myDataSet = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        ' The binding path expects the returned DataSet to hold a table named "Table" with a
        ' NUMCODIGO column; the same pattern is used by every '*' handler below.
        TextBox9.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))
    End Sub

    Public Sub buscar_responsable()
        Dim buscarR As New BuscarCodigo
        ' Resetting to 0 before the dialog means that Cancel or closing the dialog leaves 0 here
        ' rather than the key from an earlier lookup.
        MdBuscador.Campo_clave_tablas = 0
        ' The four shared fields name the key column, description expression, displayed number
        ' column and table for this search; they are set before ShowDialog so the dialog opens
        ' with them already in place.
        CodigoBus = "NUMRESPONSABLE"
        DescripcionBus = "DESRESPONSABLE"
        NumCodigoBus = "NUMRESPONSABLE"
        NombretablaBus = "RESPONSABLE"
        buscarR.Text = "Responsable"
        buscarR.ShowDialog()
        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        buscarR.Dispose()
    End Sub
    Public Sub buscar_comprobante()
        Dim buscarR As New BuscarCodigo
        ' Same pattern as buscar_responsable, pointed at the receipt-type table.
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "CODCOMPROBANTE"
        DescripcionBus = "DESCOMPROBANTE"
        NumCodigoBus = "NUMTIPOCOMPRO"
        NombretablaBus = "TIPOCOMPROBANTE"
        buscarR.Text = "Comprobante"
        buscarR.ShowDialog()
        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        buscarR.Dispose()
    End Sub
    Public Sub buscar_centrocosto()
        Dim buscarR As New BuscarCodigo
        ' Same pattern, pointed at the cost-centre table.
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "CODCENTRO"
        DescripcionBus = "DESCENTRO"
        NumCodigoBus = "NUMCENTRO"
        NombretablaBus = "CENTROCOSTO"
        buscarR.Text = "Centro Costo"
        buscarR.ShowDialog()
        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        buscarR.Dispose()
    End Sub

    Public Sub buscar_proveedor()
        Dim buscarR As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "CODPROVEEDOR"
        ' The description is an SQL expression rather than a column: a surname "PEREZ" and name
        ' "JUAN" are listed as "PEREZ JUAN" after trailing spaces are trimmed.
        DescripcionBus = "RTRIM(APELLIDO) + ' ' + RTRIM (NOMBRE)"
        NumCodigoBus = "NUMPROVEEDOR"
        NombretablaBus = "PROVEEDOR"
        buscarR.Text = "Proveedor"
        buscarR.ShowDialog()
        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        buscarR.Dispose()
    End Sub

    Public Sub buscar_tipogasto()
        Dim buscarR As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "CODTIPOGASTODET"
        DescripcionBus = "DESTIPOGASTODET"
        NumCodigoBus = "NUMTIPOGASTODET"
        NombretablaBus = "TIPOGASTODET"
        buscarR.Text = "TipoGasto"
        buscarR.ShowDialog()
        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        buscarR.Dispose()
    End Sub

    Public Sub buscar_producto()
        Dim buscarR As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Only the key is returned here; callers such as buscar read the barcode number
        ' separately.
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' ISNULL keeps the description from becoming NULL when a product has no matching colour or
        ' size row, so "SHIRT - MEN - " is still shown instead of nothing.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        ' The INNER JOIN on RUBRO lists only products whose rubro exists, while colour and size
        ' are optional LEFT OUTER JOINs matched on company as well as number.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' The clause ends at the equals sign, so a company value has to follow it before it forms
        ' valid SQL.
        buscarR.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="

        buscarR.Text = "PRODUCTOS"
        buscarR.ShowDialog()
        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodBuscar
            End With
        End If
        buscarR.Dispose()
    End Sub


    ''' <summary>
    ''' Grid-based lookup for any table. All optional arguments default to empty strings, so callers
    ''' such as TextBox8_KeyPress pass only the table and column names. On OK it copies back the
    ''' key, number and description plus up to four extra column values; otherwise all eight
    ''' MdBuscador fields stay 0.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        Dim buscarR As New BuscadoresGrilla
        ' All result fields are cleared together so no value from a previous search survives a
        ' cancel.
        MdBuscador.Campo_clave_tablas = 0
        MdBuscador.Campo_numero_tablas = 0
        MdBuscador.Campo_descripcion_tablas = 0

        MdBuscador.Campo1_clave = 0
        MdBuscador.Campo2_clave = 0
        MdBuscador.Campo3_clave = 0
        MdBuscador.Campo4_clave = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscarR.Titulo_Buscador = Titulo_Buscador
        buscarR.sentencia_where = sentencia_where
        buscarR.group_by = group_by
        buscarR.having = having

        buscarR.opCampo1 = opCampo1
        buscarR.opCampo2 = opCampo2
        buscarR.opCampo3 = opCampo3
        buscarR.opCampo4 = opCampo4

        buscarR.opCampo1Text = opCampo1Text
        buscarR.opCampo2Text = opCampo2Text
        buscarR.opCampo3Text = opCampo3Text
        buscarR.opCampo4Text = opCampo4Text

        buscarR.PrimerasPalabras = PrimerasPalabras

        ' Modal call: execution waits here until the user closes the grid.
        buscarR.ShowDialog()

        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda
                MdBuscador.Campo_clave_tablas = .CodigoBuscar
                MdBuscador.Campo_numero_tablas = .NumeroBuscar
                MdBuscador.Campo_descripcion_tablas = .DescripcionBuscar

                MdBuscador.Campo1_clave = .Campo1
                MdBuscador.Campo2_clave = .Campo2
                MdBuscador.Campo3_clave = .Campo3
                MdBuscador.Campo4_clave = .Campo4

            End With

        End If
        buscarR.Dispose()

    End Sub

    ''' <summary>
    ''' Lists purchases whose ESTADO is NULL for the company. On OK it loads the chosen purchase
    ''' into the form: the key goes into TextBox1, header bindings are set, and then the detail
    ''' lines are loaded.
    ''' </summary>
    Public Sub BuscarXNumero()
        Dim buscarR As New BuscarCodigo
        CodigoBus = "C.CODCOMPRA"
        ' Style 103 formats FECHACOMPRA as dd/mm/yyyy text, so the number column shows the
        ' purchase date.
        NumCodigoBus = "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103)"
        DescripcionBus = "RTRIM(C.NUMCOMPRA) + ' ' + RTRIM(T.DESCOMPROBANTE)"
        NombretablaBus = "COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE"
        buscarR.sentencia_where = "C.ESTADO IS NULL AND C.CODEMPRESA = "
        buscarR.Text = "Compras"
        buscarR.ShowDialog()

        If (buscarR.DialogResult = DialogResult.OK) Then
            With buscarR.ResultadoBusqueda

                TextBox1.Text = .CodBuscar
                ' CLng throws if the returned key is not numeric; it is only reached after OK.
                AsignarDataBindsBuscar(CLng(.CodBuscar))
                ' The flag is set before CargarDetalle runs, so that method already sees it as
                ' true.
                CargarDatos = True
                CargarDetalle()
            End With
        End If
        buscarR.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()

    End Sub
    ''' <summary>
    ''' Persists the form's layout when it closes. The file ElriVo.xml is read from the folder of
    ''' the running assembly. Under configuration/Usuario, the "add" entry keyed Compras gets "1"
    ''' when maximised or "0" otherwise, and ComprasColor1/ComprasColor2 get Color1/Color2.
    ''' </summary>
    Private Sub Compras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim a_path As Assembly = Assembly.GetExecutingAssembly()
        Dim path As String

        path = a_path.Location
        Dim directorio As String
        directorio = path
        directorio = System.IO.Path.GetDirectoryName(path)
        ' el archivo en este caso esta en la raiz 
        ' del ejecutable
        Dim nombre_archivo As New FileInfo(directorio & "\" & "ElriVo.xml")

        'Crear el documento
        Dim archivoxml As New XmlDocument()
        ' Load throws if the file does not exist or is not well-formed XML.
        archivoxml.Load(nombre_archivo.FullName)

        'Recorrer los nodos
        For Each objnodo As XmlNode In archivoxml("configuration")("Usuario")

            ' Only "add" elements are handled; each one needs both key and value attributes, since
            ' GetNamedItem returns Nothing when an attribute is absent.
            If objnodo.Name = "add" Then
                If objnodo.Attributes.GetNamedItem("key").Value = "Compras" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        objnodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objnodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (objnodo.Attributes.GetNamedItem("key").Value = "ComprasColor1") Then

                    objnodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (objnodo.Attributes.GetNamedItem("key").Value = "ComprasColor2") Then

                    objnodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If

        Next
        ' Writing back to the same path keeps the settings for the next time the form opens.
        archivoxml.Save(nombre_archivo.FullName)
    End Sub
    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated

    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        ' Enter (13) jumps straight to the save button; a null character (0) is swallowed.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys step through the totals fields: Up goes back to TextBox9 and Down goes on to
    ''' TxtMoneda11.
    ''' </summary>
    Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda11.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Continues the arrow chain: Up returns to TxtMoneda10 and Down leaves the totals block for
    ''' TextBox2.
    ''' </summary>
    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda10.Focus()

            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    '
    '-----------------------------------------------------IMPRIMIR-----------------------------------------------------
    ' 
    Private Sub ImprimirComprobante()
        ' Asks for confirmation, looks up the printer assigned to this receipt type, this
        ' machine's address, company and branch, and prints only if a printer name was found.
        Dim evento As New frmMensaje
        evento.lblMensaje.Text = "Desea imprimir este Comprobante"
        evento.ShowDialog()
        If (evento.DialogResult = DialogResult.Yes) Then

            Try
                nomImpresora = ""
                ' If several rows come back, the loop keeps the impresora value of the last one
                ' read.
                dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), IpMaquinaImp, EmpCodigo, SucCodigo)
                Try
                    Do While dr.Read
                        nomImpresora = dr("impresora")
                    Loop

                Catch
                Finally
                    ' The Finally closes the reader even when reading throws.
                    dr.Close()
                End Try
            Catch
            End Try

            ' nomImpresora is cleared before the query, so when no row is read it stays
            ' empty. A Nothing string compares equal to "" in VB, so a name that was never
            ' set also stops here.
            If (nomImpresora = "") Then
                Mensaje("No ha seleccionado una impresora")
                ' Disposed here because Exit Sub skips the Dispose at the end of the method.
                evento.Dispose()
                Exit Sub
            Else
                PrintReport(nomImpresora)
            End If
        End If
        evento.Dispose()
    End Sub
    ''' <summary>
    ''' Prints the purchase report once, straight to the named printer without a dialog, with all
    ''' four margins set to 350.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        'Declaras una variable para indicarle el tipo de Reporte que quieres Mostrar 
        Dim ImpReporte As New impCompraCosto
        ' The margins are changed on a local value and only take effect through ApplyPageMargins.
        Dim mm As PageMargins = ImpReporte.PrintOptions.PageMargins
        mm.bottomMargin = 350
        mm.leftMargin = 350
        mm.rightMargin = 350
        mm.topMargin = 350
        ImpReporte.PrintOptions.ApplyPageMargins(mm)
        ImpReporte.SetDataSource(Impfactura)
        ImpReporte.PrintOptions.PrinterName = printerName
        ' One copy, not collated; start and end page 0 makes Crystal print every page.
        ImpReporte.PrintToPrinter(1, False, 0, 0)
        ' Close and Dispose release the report document after printing.
        ImpReporte.Close()
        ImpReporte.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the DataSet for the purchase report. The schema DsBalance.xsd is located next to the
    ''' application, one level up when the path ends in "bin": "...\Stock\bin" loses its last four
    ''' characters, "\bin", and becomes "...\Stock".
    ''' </summary>
    Public Function Impfactura() As DataSet
        Dim sentFuncion As New Funcion.Sistema
        Dim SentInforme As New SentInformes.Informes
        Dim direccion As String
        Dim archiconsulta As String
        Dim cadena As String
        Dim Informes As New VerInformes
        direccion = sentFuncion.AppPath(False)
        Try
            ' Substring throws for a path shorter than three characters, and with no Catch that
            ' error reaches the caller.
            cadena = direccion.Substring(direccion.Length - 3, 3)
            If (cadena = "bin") Then
                direccion = direccion.Substring(0, direccion.Length - 4)
            End If
        Finally
        End Try
        direccion = direccion + "\DsBalance.xsd"

        ' The purchase is identified by the key shown in TextBox1, which BuscarXNumero fills.
        Return SentInforme.ImpCompra(direccion, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, candecimales)

    End Function

    ''' <summary>
    ''' Acts only while the form is in edit mode (cmdGrabar enabled) and the other payment option is
    ''' not checked: it clears the payment fields and moves to the instalment count.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then

            If RadioButton2.Checked = False Then

                Call limpiaFormaPago()

                NumericUpDown1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the instalment grid. With rows, it binds the detPaganza table of myDataSet2 and
    ''' selects the last row; with 3 rows the current cell becomes (2, 0). With no rows, it removes
    ''' table styles and leaves the grid unbound. Exceptions are swallowed.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            ' Unbinding first makes the grid pick up the table again instead of keeping a previous
            ' binding.
            DgCuotas.DataSource = Nothing
            If detPaganza.Rows.Count <> 0 Then
                Me.DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
                Dim fila As Integer = detPaganza.Rows.Count - 1
                Dim celda As New DataGridCell(fila, 0)
                DgCuotas.CurrentCell = celda
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

        Catch ex As Exception
        Finally
        End Try

    End Sub
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        ' The grid is refreshed each time the payment panel becomes visible, so it reflects
        ' instalments generated while the panel was hidden.
        If Panel1.Visible = True Then
            MostrarDataGrid()
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Regenerates instalments when the count changes, but only if the receipt date (TextBox5) is
    ''' filled and the first due date (TextBox22) is a valid date not earlier than it.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' This message does not stop the method; the checks below run next.
        If (TextBox22.Text = "") Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        If (TextBox5.Text <> "") Then
            If IsDate(TextBox22.Text) = True Then
                ' Example: a receipt date of the 10th and a first due date of the 5th of the same
                ' month stops here without generating instalments.
                If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                Else
                    If Me.NumericUpDown1.Value < 0 Then
                        Mensaje("No ha definido la cantidad de cuotas")
                        NumericUpDown1.Focus()
                    End If
                    ' Reached for any due date on or after the receipt date; the count message
                    ' just above does not prevent this call.
                    GeneraCuotas()
                End If

            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()

            End If
        End If
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The validation helper receives the save button, the text box and its label together with
        ' the expense-type table and column names, and the text it returns is passed to Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label35, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo))
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' '*' opens the expense-type lookup. Val gives 0 when the lookup was cancelled, and the
        ' box is then rebound for that key.
        If keyAscii = 42 Then
            Dim myDataSet As New DataSet

            buscar_tipogasto()
            TextBox11.DataBindings.Clear()
            Label35.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            myDataSet = sentFuncion.DsRecorrerTabla("NUMTIPOGASTODET", "TIPOGASTODET", "CODTIPOGASTODET", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))

            ' Tag gets the internal code and Label35 the description, both looked up from the
            ' number now in TextBox11.
            TextBox11.Tag = sentFuncion.Validar_Tabla("CODTIPOGASTODET", "TIPOGASTODET", "NUMTIPOGASTODET", TextBox11.Text, EmpCodigo)
            Label35.Text = sentFuncion.Descripcion_Tabla("DESTIPOGASTODET", "TIPOGASTODET", "NUMTIPOGASTODET", TextBox11.Text, EmpCodigo)
            ' Marking the key handled keeps the '*' from being typed into the box.
            e.Handled = True

        End If
        If keyAscii = 13 Then
            TextBox12.Focus()

        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Arrow navigation continues the chain TextBox11 ↔ TextBox12 → RadioButton1.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                RadioButton1.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' Enter moves on to the payment options; '*' opens the cost-centre lookup and rebinds the
        ' box to the chosen centre's number.
        If Asc(e.KeyChar) = 13 Then
            RadioButton1.Focus()
        End If
        If Asc(e.KeyChar) = 42 Then
            Dim myDataSet As New DataSet
            buscar_centrocosto()
            TextBox12.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            myDataSet = sentFuncion.DsRecorrerTabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))
            ' Trimming removes padding from the bound number.
            TextBox12.Text = TextBox12.Text.Trim
            e.Handled = True

        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        ' Same validation as TextBox11, against the cost-centre table, with Label32 as the
        ' description label.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label32, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Opens a product lookup and, when a product is chosen (key not 0), fills TextBox9 with its
    ''' barcode number and TextBox10 with its description.
    ''' </summary>
    Private Sub BuscarProductos()

        Dim cantidad As String = TxtMoneda1.Text
        ' Converts the displayed quantity to invariant form: "1.234,5" becomes "1234,5" and then
        ' "1234.5"; a quantity of "0" becomes "1".
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        If cantidad = "0" Then cantidad = "1"
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas = 0 Then

        Else
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Adds up the Importe column of every instalment row into TxtMoneda14; the loop runs 1..Count
    ''' and reads row i-1, so 3 rows read rows 0 to 2 and an empty table gives 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim eTotal As Decimal
        For i = 1 To detPaganza.Rows.Count
            eTotal += detPaganza.Rows(i - 1).Item("Importe")
        Next
        TxtMoneda14.Text = eTotal
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub



    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox8.Focus()

            Case Keys.Down
                ' Down goes from the branch field to TextBox2.
                TextBox2.Focus()

        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves to TextBox2; '*' opens the branch grid lookup with named arguments, leaving
        ' every optional filter empty.
        If keyAscii = 13 Then
            TextBox2.Focus()
        End If
        If keyAscii = 42 Then
            Dim myDataSet As New DataSet
            Buscar_Tabla(nombre_tabla:="SUCURSAL", nombre_campo_descripcion:="DESSUCURSAL", nombre_campo_codigo:="CODSUCURSAL", nombre_campo_numcodigo:="NUMSUCURSAL")
            TextBox8.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            ' Val turns the key into a number, so a cancelled lookup (0) rebinds with key 0.
            myDataSet = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))
            TextBox8.Text = TextBox8.Text.Trim
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub


    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        ' The branch is validated only while the form is in edit mode.
        If Me.cmdGrabar.Enabled = True Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A purchase must be loaded first, since TextBox1 holds the purchase key used by the label
        ' data.
        If (Me.TextBox1.Text.Length > 0) Then
            ImprimirEtiquetas()
        Else
            Mensaje("No puede imprimir si no eligio un comprobante!!")
        End If

    End Sub
    ''' <summary>
    ''' Prints labels through a print dialog so the user chooses the printer and page range. The
    ''' PrintDocument only gives the dialog settings to work with, and its printer name and page
    ''' range are then passed to Crystal. If the dialog is cancelled, the report is released without
    ''' printing.
    ''' </summary>
    Private Sub PrintReportEtiquetas()
        Dim mm As PageMargins
        Dim etiq = New etiqueta
        mm = etiq.PrintOptions.PageMargins
        mm.bottomMargin = 350
        mm.leftMargin = 350
        mm.rightMargin = 350
        mm.topMargin = 350
        etiq.PrintOptions.ApplyPageMargins(mm)
        Dim doctoprint As New System.Drawing.Printing.PrintDocument()
        etiq.SetDataSource(ImpEtiquetas())
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDialog1.Document = doctoprint

        ' AllowSomePages
        Me.PrintDialog1.AllowSomePages = True

        If Me.PrintDialog1.ShowDialog() = DialogResult.OK Then
            etiq.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
            etiq.PrintToPrinter(1, False, PrintDialog1.PrinterSettings.FromPage, PrintDialog1.PrinterSettings.ToPage)

        End If
        etiq.Close()
        etiq.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the label data with the same schema lookup as Impfactura. Val turns an empty or
    ''' non-numeric TextBox1 into 0 before CLng, so this call does not throw on bad text.
    ''' </summary>
    Public Function ImpEtiquetas() As DataSet
        Dim sentFuncion As New Funcion.Sistema
        Dim SentInforme As New SentInformes.Informes
        Dim direccion As String
        Dim archiconsulta As String
        Dim cadena As String
        Dim Informes As New VerInformes
        direccion = sentFuncion.AppPath(False)
        Try
            cadena = direccion.Substring(direccion.Length - 3, 3)
            If (cadena = "bin") Then
                direccion = direccion.Substring(0, direccion.Length - 4)
            End If
        Finally
        End Try
        direccion = direccion + "\DsBalance.xsd"
        Return SentInforme.ImpEtiquetasCompras(direccion, EmpCodigo, EmpDescripcion, SucCodigo, CANDECIMALESIMPORTE, SucDescripcion, CLng(Val(TextBox1.Text)))
    End Function
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        ' Same validation pattern against the bank table, with Label40 as the description label.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label40, "CODBANCO", "BANCO", "DESBANCO", "NUMBANCO", EmpCodigo))
    End Sub
End Class
End Namespace
