' Sets up and resets this production-order form. On load it sets fixed captions and number
' formats, clears every entry field, and builds three empty DataTables: a line number plus fifteen
' TALLE columns, the same with a COLOR column, and fabric/colour pairs. The two gradient colours
' are read from ElriVo.xml beside the executable and written back when the form closes, keyed by
' the form's Name. Grid loading shares the form-level dt field: CargarCurvaTalle refills it from
' the data layer, and CargarColorTela binds whatever dt holds at that moment. HabilitarBotones and
' DeshabilitarBotones switch the toolbar between two opposite states, and Nuevo clears everything
' and enters the editing state.
Imports System.Data.SqlClient
Imports Stock.NegOrdenFabricacion222
Imports System.Configuration
Imports System.Xml

Imports System.Reflection
Imports System.IO

Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Forces a full repaint after every size change. The Try block is empty, so Refresh is the
    ''' only effect of this handler.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads this form's two colour preferences from ElriVo.xml in the folder of the executing
    ''' assembly. The file must exist and contain configuration/Usuario, otherwise the load or the
    ''' loop throws. Every add element under Usuario needs both a key and a value attribute, or
    ''' GetNamedItem returns Nothing and the read fails.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim myFilePath As String = myAssembly.Location
        Dim myFileName As String = myFilePath
        myFileName = Path.GetDirectoryName(myFilePath)
        Dim f As New FileInfo(myFileName & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(f.FullName)
        For Each n As XmlNode In doc("configuration")("Usuario")
            If n.Name = "add" Then
                ' Keys are compared case-sensitively against the form's Name plus a suffix. With
                ' Name "FrmOrdenfabricacion222", the entries matched are
                ' "FrmOrdenfabricacion222Color1" and "FrmOrdenfabricacion222Color2". Renaming the
                ' form therefore stops these stored colours from being found. When no entry
                ' matches, the colour keeps its current value.
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName does not throw on an unrecognised name. It returns a colour
                    ' whose ARGB components are all zero.
                    TopLeftColor.Color = Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters. Texto sets captions and decimals and attaches the key handlers. Nuevo then
    ''' clears the fields and switches the toolbar to the editing state. The grid styles and detail
    ''' tables are built last.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
        MakeDataStyleCurvaTalle()
        MakeTableCurvaTalle()
        MakeDataStylePropuestaProduccion()
        MakeTablePropuestaProduccion()
        MakeDataStyleColorTela()
        MakeTableColor()

    End Sub

    ''' <summary>
    ''' Builds a 16-column table: a 64-bit Lin followed by fifteen string columns TALLE1 to TALLE15.
    ''' Because the values are strings, any arithmetic on them needs parsing first.
    ''' </summary>
    Private Sub MakeTableCurvaTalle()
        ' Each call assigns a brand-new empty table to the field. A grid bound to the previous
        ' instance keeps showing that old table until it is rebound.
        DetcurvaTalle = New DataTable("DetcurvaTalle")

        Dim Column1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim Column2 As DataColumn = New DataColumn("TALLE1", GetType(System.String))
        Dim Column3 As DataColumn = New DataColumn("TALLE2", GetType(System.String))
        Dim Column4 As DataColumn = New DataColumn("TALLE3", GetType(System.String))
        Dim Column5 As DataColumn = New DataColumn("TALLE4", GetType(System.String))
        Dim Column6 As DataColumn = New DataColumn("TALLE5", GetType(System.String))
        Dim Column7 As DataColumn = New DataColumn("TALLE6", GetType(System.String))
        Dim Column8 As DataColumn = New DataColumn("TALLE7", GetType(System.String))
        Dim Column9 As DataColumn = New DataColumn("TALLE8", GetType(System.String))
        Dim Column10 As DataColumn = New DataColumn("TALLE9", GetType(System.String))
        Dim Column11 As DataColumn = New DataColumn("TALLE10", GetType(System.String))
        Dim Column12 As DataColumn = New DataColumn("TALLE11", GetType(System.String))
        Dim Column13 As DataColumn = New DataColumn("TALLE12", GetType(System.String))
        Dim Column14 As DataColumn = New DataColumn("TALLE13", GetType(System.String))
        Dim Column15 As DataColumn = New DataColumn("TALLE14", GetType(System.String))
        Dim Column16 As DataColumn = New DataColumn("TALLE15", GetType(System.String))

        DetcurvaTalle.Columns.Add(Column1)
        DetcurvaTalle.Columns.Add(Column2)
        DetcurvaTalle.Columns.Add(Column3)
        DetcurvaTalle.Columns.Add(Column4)
        DetcurvaTalle.Columns.Add(Column5)
        DetcurvaTalle.Columns.Add(Column6)
        DetcurvaTalle.Columns.Add(Column7)
        DetcurvaTalle.Columns.Add(Column8)
        DetcurvaTalle.Columns.Add(Column9)
        DetcurvaTalle.Columns.Add(Column10)
        DetcurvaTalle.Columns.Add(Column11)
        DetcurvaTalle.Columns.Add(Column12)
        DetcurvaTalle.Columns.Add(Column13)
        DetcurvaTalle.Columns.Add(Column14)
        DetcurvaTalle.Columns.Add(Column15)
        DetcurvaTalle.Columns.Add(Column16)
    End Sub

    ''' <summary>
    ''' Has the same layout as DetcurvaTalle with a COLOR column inserted after Lin, giving 17
    ''' columns. Every TALLE column therefore sits one position later. For example, TALLE1 is index
    ''' 1 in DetcurvaTalle but index 2 here.
    ''' </summary>
    Private Sub MakeTablePropuestaProduccion()
        DetcurvaTalle2 = New DataTable("DetcurvaTalle2")

        Dim Column1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim Column2 As DataColumn = New DataColumn("COLOR", GetType(System.String))
        Dim Column3 As DataColumn = New DataColumn("TALLE1", GetType(System.String))
        Dim Column4 As DataColumn = New DataColumn("TALLE2", GetType(System.String))
        Dim Column5 As DataColumn = New DataColumn("TALLE3", GetType(System.String))
        Dim Column6 As DataColumn = New DataColumn("TALLE4", GetType(System.String))
        Dim Column7 As DataColumn = New DataColumn("TALLE5", GetType(System.String))
        Dim Column8 As DataColumn = New DataColumn("TALLE6", GetType(System.String))
        Dim Column9 As DataColumn = New DataColumn("TALLE7", GetType(System.String))
        Dim Column10 As DataColumn = New DataColumn("TALLE8", GetType(System.String))
        Dim Column11 As DataColumn = New DataColumn("TALLE9", GetType(System.String))
        Dim Column12 As DataColumn = New DataColumn("TALLE10", GetType(System.String))
        Dim Column13 As DataColumn = New DataColumn("TALLE11", GetType(System.String))
        Dim Column14 As DataColumn = New DataColumn("TALLE12", GetType(System.String))
        Dim Column15 As DataColumn = New DataColumn("TALLE13", GetType(System.String))
        Dim Column16 As DataColumn = New DataColumn("TALLE14", GetType(System.String))
        Dim Column17 As DataColumn = New DataColumn("TALLE15", GetType(System.String))


        DetcurvaTalle2.Columns.Add(Column1)
        DetcurvaTalle2.Columns.Add(Column2)
        DetcurvaTalle2.Columns.Add(Column3)
        DetcurvaTalle2.Columns.Add(Column4)
        DetcurvaTalle2.Columns.Add(Column5)
        DetcurvaTalle2.Columns.Add(Column6)
        DetcurvaTalle2.Columns.Add(Column7)
        DetcurvaTalle2.Columns.Add(Column8)
        DetcurvaTalle2.Columns.Add(Column9)
        DetcurvaTalle2.Columns.Add(Column10)
        DetcurvaTalle2.Columns.Add(Column11)
        DetcurvaTalle2.Columns.Add(Column12)
        DetcurvaTalle2.Columns.Add(Column13)
        DetcurvaTalle2.Columns.Add(Column14)
        DetcurvaTalle2.Columns.Add(Column15)
        DetcurvaTalle2.Columns.Add(Column16)
        DetcurvaTalle2.Columns.Add(Column17)

    End Sub

    ''' <summary>
    ''' Builds a three-column table. Each row pairs a TAGTELA string with a COLOR string under a
    ''' 64-bit line number.
    ''' </summary>
    Private Sub MakeTableColor()
        DetcolorTela = New DataTable("DetcolorTela")

        Dim Column1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim Column2 As DataColumn = New DataColumn("TAGTELA", GetType(System.String))
        Dim Column3 As DataColumn = New DataColumn("COLOR", GetType(System.String))

        DetcolorTela.Columns.Add(Column1)
        DetcolorTela.Columns.Add(Column2)
        DetcolorTela.Columns.Add(Column3)

    End Sub



    Private Sub CargarCurvaTalle()


        ' dt is reassigned from the data layer before any condition is checked, with TextBox11.Tag
        ' as the argument. It is therefore refreshed even when the grid is hidden or TextBox1 is
        ' empty, and CargarColorTela later binds this same dt.
        dt = sentOrdenFabricacion222.DsRecorrerCodigoCurvaTalle(TextBox11.Tag)
        'se ejecuta cuando se cargan los datos de 
        If dgDetalle.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                MakeDataStyleCurvaTalle()
                dgDetalle.DataSource = dt


                Dim rowNo As Integer


                ' Selects column 0 of the last existing row. With 4 rows, rowNo is 3 and the
                ' current cell becomes (3, 0). An empty table takes the Else branch, so rowNo is
                ' never -1 here.
                rowNo = dt.Rows.Count - 1
                'Selecting the first cell on the new row of the DataGrid
                Dim DtGrdCl2 As DataGridCell = New DataGridCell(rowNo, 0)
                dgDetalle.CurrentCell = DtGrdCl2
            Else
                ' With no rows, both the styles and the source are removed, so the grid shows
                ' neither data nor a leftover column layout.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End If
        ' Focus goes back to the New button whether or not anything was bound.
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Runs the same flow as CargarCurvaTalle but does not query. It binds whatever the shared dt
    ''' field already holds, using the colour/fabric grid style. dt must therefore be assigned
    ''' before this is called. If dt is Nothing when both conditions hold, reading Rows throws a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub CargarColorTela()
        If dgDetalle.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                MakeDataStyleColorTela()
                dgDetalle.DataSource = dt


                Dim rowNo As Integer


                rowNo = dt.Rows.Count - 1
                'Selecting the first cell on the new row of the DataGrid
                Dim DtGrdCl2 As DataGridCell = New DataGridCell(rowNo, 0)
                dgDetalle.CurrentCell = DtGrdCl2
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Writes the current Color1 and Color2 strings into the matching add entries of ElriVo.xml,
    ''' using the same key scheme as Configuraciones. Only entries that already exist are updated,
    ''' and a missing key is never added. If the file or its configuration/Usuario element is
    ''' missing, an exception is thrown while the form closes.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Dim myAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim myFilePath As String = myAssembly.Location
        Dim myFileName As String = myFilePath
        myFileName = Path.GetDirectoryName(myFilePath)
        Dim f As New FileInfo(myFileName & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(f.FullName)
        For Each n As XmlNode In doc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves even when no key matched, in which case the file is rewritten with the same
        ' content.
        doc.Save(f.FullName)

    End Sub
    ''' <summary>
    ''' Attached to KeyPress by Texto. Esc (character code 27) calls Cancelar when the Cancel button
    ''' is enabled, which is the editing state set by DeshabilitarBotones. Otherwise it closes the
    ''' form. Every other key is ignored here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27 ' Tecla Esc
                If cmdCancelar.Enabled Then
                    Cancelar()
                Else
                    Me.Close()
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Blanks the header, amount and label fields and empties the detail grid. It does not touch
    ''' the fabric/colour block, which LimpiarColorTela handles.
    ''' </summary>
    Public Sub Limpiar()
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""

        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox1.Text = ""
        TextBox4.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox24.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        TextBox33.Text = ""
        TextBox34.Text = ""
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox38.Text = ""
        TextBox39.Text = ""


        ' detAjustes is emptied in place rather than replaced, so anything bound to that table
        ' object stays attached to it.
        detAjustes.Rows.Clear()
        ' The styles are cleared before the source is detached, leaving the grid with no layout.
        ' CargarCurvaTalle and CargarColorTela apply a style again before they rebind.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda22.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda23.Text = ""

        TxtMoneda69.Text = ""
        TxtMoneda70.Text = ""
        TxtMoneda71.Text = ""
        TxtMoneda72.Text = ""


        Label2.Text = ""
        Label7.Text = ""
        Label12.Text = ""
        Label19.Text = ""
        Label29.Text = ""

        Label8.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label26.Text = ""
        Label27.Text = ""
        Label30.Text = ""
        Label31.Text = ""

        ' The save button loses its caption here. Nuevo restores it as "&Grabar", so calling
        ' Limpiar on its own leaves the button blank.
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        ' limpiarDetalle blanks the same fifteen labels a second time and also puts Volcar1 in
        ' front of Volcar2.
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Clears the fabric/colour block. It has fifteen groups, each a TextBox followed by three
    ''' TxtMoneda fields (24 to 68), most with a label between them. Limpiar does not call this,
    ''' which is why Nuevo calls both.
    ''' </summary>
    Public Sub LimpiarColorTela()
        TextBox5.Text = ""
        Label33.Text = ""
        TxtMoneda24.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda26.Text = ""
        TextBox9.Text = ""
        Label50.Text = ""
        TxtMoneda27.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TextBox10.Text = ""
        Label51.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TextBox12.Text = ""
        Label52.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda35.Text = ""
        TextBox13.Text = ""
        Label53.Text = ""
        TxtMoneda36.Text = ""
        TxtMoneda37.Text = ""
        TxtMoneda38.Text = ""
        TextBox14.Text = ""
        Label54.Text = ""
        TxtMoneda39.Text = ""
        TxtMoneda40.Text = ""
        TxtMoneda41.Text = ""
        TextBox15.Text = ""
        Label55.Text = ""
        TxtMoneda42.Text = ""
        TxtMoneda43.Text = ""
        TxtMoneda44.Text = ""
        TextBox16.Text = ""
        Label56.Text = ""
        TxtMoneda45.Text = ""
        TxtMoneda46.Text = ""
        TxtMoneda47.Text = ""
        TextBox17.Text = ""
        Label57.Text = ""
        Label58.Text = ""
        TxtMoneda48.Text = ""
        TxtMoneda49.Text = ""
        TxtMoneda50.Text = ""
        TextBox18.Text = ""
        TxtMoneda51.Text = ""
        TxtMoneda52.Text = ""
        TxtMoneda53.Text = ""
        TextBox18.Text = ""
        TxtMoneda51.Text = ""
        TxtMoneda52.Text = ""
        TxtMoneda53.Text = ""
        TextBox19.Text = ""
        Label59.Text = ""
        TxtMoneda54.Text = ""
        TxtMoneda55.Text = ""
        TxtMoneda56.Text = ""
        TextBox20.Text = ""
        Label60.Text = ""
        TxtMoneda57.Text = ""
        TxtMoneda58.Text = ""
        TxtMoneda59.Text = ""
        TextBox21.Text = ""
        Label61.Text = ""
        TxtMoneda60.Text = ""
        TxtMoneda61.Text = ""
        TxtMoneda62.Text = ""
        TextBox22.Text = ""
        Label62.Text = ""
        TxtMoneda63.Text = ""
        TxtMoneda64.Text = ""
        TxtMoneda65.Text = ""
        TextBox23.Text = ""
        Label63.Text = ""
        TxtMoneda66.Text = ""
        TxtMoneda67.Text = ""
        TxtMoneda68.Text = ""
    End Sub

    ''' <summary>
    ''' Removes the bindings from the header controls. WinForms throws ArgumentException when a
    ''' second binding targets a property that is already bound, so clearing them first lets these
    ''' controls be bound again.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Does the same for seven amount fields. Amount fields not listed here keep any bindings they
    ''' have.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Resets the detail area. Volcar1 is brought above Volcar2 in z-order, and the fifteen detail
    ''' labels are blanked.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Label8.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label26.Text = ""
        Label27.Text = ""
        Label30.Text = ""
        Label31.Text = ""
    End Sub
    Private Sub Texto()


        ' Creates three empty, column-less tables named CODIGO, DESCRIPCION and PRODUCTO,
        ' replacing any previous instances held in these fields.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")


        Label4.Text = "Fecha"
        Label81.Text = "1.ColorStock 2.Propuesta Produccion "

        Label6.Text = "Modelo"
        Label9.Text = "Cantidad de Prendas Solicitadas"

        Label18.Text = "Total"
        Label28.Text = "Tipo de prenda"

        ' Sets two decimal places on TxtMoneda5, on 69 to 72 and on every fabric/colour amount
        ' from 24 to 68. The other TxtMoneda fields keep their default setting.
        TxtMoneda5.TxtMonedaDecimales = 2
        TxtMoneda69.TxtMonedaDecimales = 2
        TxtMoneda70.TxtMonedaDecimales = 2
        TxtMoneda71.TxtMonedaDecimales = 2
        TxtMoneda72.TxtMonedaDecimales = 2
        TxtMoneda24.TxtMonedaDecimales = 2
        TxtMoneda25.TxtMonedaDecimales = 2
        TxtMoneda26.TxtMonedaDecimales = 2
        TxtMoneda27.TxtMonedaDecimales = 2
        TxtMoneda28.TxtMonedaDecimales = 2
        TxtMoneda29.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
        TxtMoneda31.TxtMonedaDecimales = 2
        TxtMoneda32.TxtMonedaDecimales = 2
        TxtMoneda33.TxtMonedaDecimales = 2
        TxtMoneda34.TxtMonedaDecimales = 2
        TxtMoneda35.TxtMonedaDecimales = 2
        TxtMoneda36.TxtMonedaDecimales = 2
        TxtMoneda37.TxtMonedaDecimales = 2
        TxtMoneda38.TxtMonedaDecimales = 2
        TxtMoneda39.TxtMonedaDecimales = 2
        TxtMoneda40.TxtMonedaDecimales = 2
        TxtMoneda41.TxtMonedaDecimales = 2
        TxtMoneda42.TxtMonedaDecimales = 2
        TxtMoneda43.TxtMonedaDecimales = 2
        TxtMoneda44.TxtMonedaDecimales = 2
        TxtMoneda45.TxtMonedaDecimales = 2
        TxtMoneda46.TxtMonedaDecimales = 2
        TxtMoneda47.TxtMonedaDecimales = 2
        TxtMoneda48.TxtMonedaDecimales = 2
        TxtMoneda49.TxtMonedaDecimales = 2
        TxtMoneda50.TxtMonedaDecimales = 2
        TxtMoneda51.TxtMonedaDecimales = 2
        TxtMoneda52.TxtMonedaDecimales = 2
        TxtMoneda53.TxtMonedaDecimales = 2
        TxtMoneda54.TxtMonedaDecimales = 2
        TxtMoneda55.TxtMonedaDecimales = 2
        TxtMoneda56.TxtMonedaDecimales = 2
        TxtMoneda57.TxtMonedaDecimales = 2
        TxtMoneda58.TxtMonedaDecimales = 2
        TxtMoneda59.TxtMonedaDecimales = 2
        TxtMoneda60.TxtMonedaDecimales = 2
        TxtMoneda61.TxtMonedaDecimales = 2
        TxtMoneda62.TxtMonedaDecimales = 2
        TxtMoneda63.TxtMonedaDecimales = 2
        TxtMoneda64.TxtMonedaDecimales = 2
        TxtMoneda65.TxtMonedaDecimales = 2
        TxtMoneda66.TxtMonedaDecimales = 2
        TxtMoneda67.TxtMonedaDecimales = 2
        TxtMoneda68.TxtMonedaDecimales = 2

        ' These four amount fields are hidden but still exist. Limpiar still blanks them and
        ' LimpiarDatabindsMoneda still unbinds them, so they can carry values that are never
        ' shown.
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False

        ' Each assignment creates a separate Font object for that control.
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed

        ' Handlers added with AddHandler stay attached for the life of the form. Calling Texto a
        ' second time would attach them again, and Esc would then run Salir once per attachment.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub
    ''' <summary>
    ''' Enables New, Delete, Search and the four navigation buttons, and disables Save and Cancel.
    ''' The Volcar and Borrar buttons are hidden. Modificar is disabled here and in
    ''' DeshabilitarBotones alike.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub
    ''' <summary>
    ''' This is the mirror state: only Save and Cancel are enabled, and the Volcar and Borrar
    ''' buttons are shown. Because Cancel is enabled, Esc in Salir cancels instead of closing the
    ''' form.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Starts a fresh entry. Limpiar and LimpiarColorTela blank everything, then Fecha1 gets
    ''' today's short date in the current culture and Label12 the user description. The toolbar
    ''' switches to the editing state, and only Panel1 of the four panels stays visible.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarColorTela()
        Fecha1.Text = Now.ToShortDateString
        Label12.Text = UsuDescripcion
        DeshabilitarBotones()
        ' Restores the caption that Limpiar cleared. The ampersand makes Alt+G the button's access
        ' key.
        cmdGrabar.Text = "&Grabar"
        Fecha1.Focus()
        Panel1.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Label81.Text = "1.ColorStock 2.Propuesta Produccion "
    End Sub
    Private Sub Modificar()

    End Sub
End Class
End Namespace
