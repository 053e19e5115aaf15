Imports System.Drawing.Font
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    'MAQUINARIA DE LOS CLIENTES

#Region "MAQUINARIA"

    'MAQUINARIA DE LOS CLIENTES...

   
    Private Sub CargarMaq()

        ' The query runs on every call, even when the grid is hidden or TextBox2 is empty. The
        ' customer key passed to it is TextBox2.Tag, not its Text.
        dtMaq = SentMaquinaDetalle.CargarMaquinaCliente(EmpCodigo, CStr(TextBox2.Tag), SucCodigo)
        _ban = 1
        ' Rows are bound only while the grid is visible and TextBox2 has text; otherwise the grid
        ' keeps what it showed before.
        If dgMaquina.Visible = True And TextBox2.Text <> "" Then

            ' An empty result clears the grid so rows of the previously chosen customer do not
            ' stay on screen.
            If dtMaq.Rows.Count <> 0 Then
                ' DGStyle rebuilds the table style of dgMaquinas; the widths and fonts set below
                ' are what dgMaquina gets.
                DGStyle()
                dgMaquina.DataSource = dtMaq
                ' Index i is used on dgMaquina.Columns, so the grid needs at least as many columns
                ' as dtMaq; for example, 29 table columns need grid indexes 0 to 28.
                For i As Integer = 0 To (dtMaq.Columns.Count - 1)
                    dgMaquina.Columns(i).Width = 40
                    ' The fonts do not depend on i and are set again on every pass.
                    dgMaquina.ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", 7.25)
                    dgMaquina.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 6.75)
                    ' Only passes 0 and 1 reach the ReadOnly line, and it acts on column i.
                    If i > 1 Then Continue For
                    dgMaquina.Columns(i).ReadOnly = True
                Next
                Dim numRows As Integer = (dtMaq.Rows.Count - 1)
                Dim dc As New DataGridCell(numRows, 0)
            Else
                dgMaquina.DataSource = Nothing
            End If

        End If
        ' Focus ends on cmdNuevo whichever branch ran.
        cmdNuevo.Focus()

    End Sub

    'NVA MAQUINA===================================================
    Private Sub DGStyle()
        'creamos el objetos de datagridtablestyle
        Dim vTable As New DataGridTableStyle
        ' DataGrid applies this style only when the bound DataTable's TableName is "Resultado";
        ' with any other name its default columns show. DGStyle runs on every load, so the old
        ' styles are cleared before this one is added at the end, because the collection rejects a
        ' second style with the same MappingName.
        vTable.MappingName = "Resultado"
        vTable.AlternatingBackColor = Color.LightGray
        '==================================================================
        'creamos los objetos para cada columna
        '==================================================================


        Dim vCol1 As DataGridTextBoxColumn 'columna 1
        vCol1 = New DataGridTextBoxColumn
        ' Each MappingName must match a column name returned by the query, or that style has
        ' nothing to show. Columns appear in the order added: Nro and Cod, then one group of three
        ' per product, Act, Ant and CAN.
        vCol1.MappingName = "LIN"
        vCol1.HeaderText = "Nro"
        vCol1.Width = 35
        ' ReadOnly is False on every column style, so all cells, Nro and Cod included, can be
        ' edited.
        vCol1.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol1) 'anadimos a la tabla datagridtablestyle


        Dim vCol2 As DataGridTextBoxColumn
        vCol2 = New DataGridTextBoxColumn
        vCol2.MappingName = "COD" 'el nombre que se obtiene de la consulta sql
        vCol2.HeaderText = "Cod"
        vCol2.Width = 35
        vCol2.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol2)

        Dim vCol3 As DataGridTextBoxColumn
        vCol3 = New DataGridTextBoxColumn
        vCol3.MappingName = "CORTOAC" 'el nombre que se obtiene de la consulta sql
        vCol3.HeaderText = "Act"
        vCol3.Width = 35
        vCol3.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol3)

        Dim vCol4 As DataGridTextBoxColumn
        vCol4 = New DataGridTextBoxColumn
        vCol4.MappingName = "CORTOAN" 'el nombre que se obtiene de la consulta sql
        vCol4.HeaderText = "Ant"
        vCol4.Width = 35
        vCol4.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol4)

        Dim vCol20 As DataGridTextBoxColumn
        vCol20 = New DataGridTextBoxColumn
        vCol20.MappingName = "CORTOCAN" 'el nombre que se obtiene de la consulta sql
        vCol20.HeaderText = "CAN"
        vCol20.Width = 35
        vCol20.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol20)

        Dim vCol5 As DataGridTextBoxColumn
        vCol5 = New DataGridTextBoxColumn
        vCol5.MappingName = "REAL" 'el nombre que se obtiene de la consulta sql
        vCol5.HeaderText = "Real"
        vCol5.Width = 35
        vCol5.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol5)

        Dim vCol6 As DataGridTextBoxColumn
        vCol6 = New DataGridTextBoxColumn
        vCol6.MappingName = "LARGOAC" 'el nombre que se obtiene de la consulta sql
        vCol6.HeaderText = "Act"
        vCol6.Width = 35
        vCol6.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol6)

        Dim vCol7 As DataGridTextBoxColumn
        vCol7 = New DataGridTextBoxColumn
        vCol7.MappingName = "LARGOAN" 'el nombre que se obtiene de la consulta sql
        vCol7.HeaderText = "Ant"
        vCol7.Width = 35
        vCol7.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol7)

        Dim vCol8 As DataGridTextBoxColumn
        vCol8 = New DataGridTextBoxColumn
        vCol8.MappingName = "LARGOCAN" 'el nombre que se obtiene de la consulta sql
        vCol8.HeaderText = "CAN"
        vCol8.Width = 35
        vCol8.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol8)

        Dim vCol9 As DataGridTextBoxColumn
        vCol9 = New DataGridTextBoxColumn
        vCol9.MappingName = "CORTADOAC" 'el nombre que se obtiene de la consulta sql
        vCol9.HeaderText = "Act"
        vCol9.Width = 35
        vCol9.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol9)

        Dim vCol10 As DataGridTextBoxColumn
        vCol10 = New DataGridTextBoxColumn
        vCol10.MappingName = "CORTADOAN" 'el nombre que se obtiene de la consulta sql
        vCol10.HeaderText = "Ant"
        vCol10.Width = 35
        vCol10.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol10)

        Dim vCol11 As DataGridTextBoxColumn
        vCol11 = New DataGridTextBoxColumn
        vCol11.MappingName = "CORTADOCAN" 'el nombre que se obtiene de la consulta sql
        vCol11.HeaderText = "CAN"
        vCol11.Width = 35
        vCol11.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol11)

        Dim vCol12 As DataGridTextBoxColumn
        vCol12 = New DataGridTextBoxColumn
        vCol12.MappingName = "CLECHEAC" 'el nombre que se obtiene de la consulta sql
        vCol12.HeaderText = "Act"
        vCol12.Width = 35
        vCol12.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol12)

        Dim vCol13 As DataGridTextBoxColumn
        vCol13 = New DataGridTextBoxColumn
        vCol13.MappingName = "CLECHEAN" 'el nombre que se obtiene de la consulta sql
        vCol13.HeaderText = "Ant"
        vCol13.Width = 35
        vCol13.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol13)

        Dim vCol14 As DataGridTextBoxColumn
        vCol14 = New DataGridTextBoxColumn
        vCol14.MappingName = "CLECHECAN" 'el nombre que se obtiene de la consulta sql
        vCol14.HeaderText = "CAN"
        vCol14.Width = 35
        vCol14.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol14)

        Dim vCol15 As DataGridTextBoxColumn
        vCol15 = New DataGridTextBoxColumn
        vCol15.MappingName = "CAPUAC" 'el nombre que se obtiene de la consulta sql
        vCol15.HeaderText = "Act"
        vCol15.Width = 35
        vCol15.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol15)

        Dim vCol16 As DataGridTextBoxColumn
        vCol16 = New DataGridTextBoxColumn
        vCol16.MappingName = "CAPUAN" 'el nombre que se obtiene de la consulta sql
        vCol16.HeaderText = "Ant"
        vCol16.Width = 35
        vCol16.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol16)

        Dim vCol17 As DataGridTextBoxColumn
        vCol17 = New DataGridTextBoxColumn
        vCol17.MappingName = "CAPUCAN" 'el nombre que se obtiene de la consulta sql
        vCol17.HeaderText = "CAN"
        vCol17.Width = 35
        vCol17.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol17)

        Dim vCol18 As DataGridTextBoxColumn
        vCol18 = New DataGridTextBoxColumn
        vCol18.MappingName = "CHOCOAC" 'el nombre que se obtiene de la consulta sql
        vCol18.HeaderText = "Act"
        vCol18.Width = 35
        vCol18.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol18)

        Dim vCol19 As DataGridTextBoxColumn
        vCol19 = New DataGridTextBoxColumn
        vCol19.MappingName = "CHOCOAN" 'el nombre que se obtiene de la consulta sql
        vCol19.HeaderText = "Ant"
        vCol19.Width = 35
        vCol19.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol19)

        Dim vCol22 As DataGridTextBoxColumn
        vCol22 = New DataGridTextBoxColumn
        vCol22.MappingName = "CHOCOCAN" 'el nombre que se obtiene de la consulta sql
        vCol22.HeaderText = "CAN"
        vCol22.Width = 35
        vCol22.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol22)

        Dim vCol23 As DataGridTextBoxColumn
        vCol23 = New DataGridTextBoxColumn
        vCol23.MappingName = "LECHEAC" 'el nombre que se obtiene de la consulta sql
        vCol23.HeaderText = "Act"
        vCol23.Width = 35
        vCol23.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol23)

        Dim vCol24 As DataGridTextBoxColumn
        vCol24 = New DataGridTextBoxColumn
        vCol24.MappingName = "LECHEAN" 'el nombre que se obtiene de la consulta sql
        vCol24.HeaderText = "Ant"
        vCol24.Width = 35
        vCol24.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol24)

        Dim vCol25 As DataGridTextBoxColumn
        vCol25 = New DataGridTextBoxColumn
        vCol25.MappingName = "LECHECAN" 'el nombre que se obtiene de la consulta sql
        vCol25.HeaderText = "CAN"
        vCol25.Width = 35
        vCol25.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol25)

        Dim vCol26 As DataGridTextBoxColumn
        vCol26 = New DataGridTextBoxColumn
        vCol26.MappingName = "COCIDOAC" 'el nombre que se obtiene de la consulta sql
        vCol26.HeaderText = "Act"
        vCol26.Width = 35
        vCol26.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol26)

        Dim vCol27 As DataGridTextBoxColumn
        vCol27 = New DataGridTextBoxColumn
        vCol27.MappingName = "COCIDOAN" 'el nombre que se obtiene de la consulta sql
        vCol27.HeaderText = "Ant"
        vCol27.Width = 35
        vCol27.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol27)

        Dim vCol28 As DataGridTextBoxColumn
        vCol28 = New DataGridTextBoxColumn
        vCol28.MappingName = "COCIDOCAN" 'el nombre que se obtiene de la consulta sql
        vCol28.HeaderText = "CAN"
        vCol28.Width = 35
        vCol28.ReadOnly = False
        vTable.GridColumnStyles.Add(vCol28)
      
       
        '======================================================================================
        vTable.SelectionBackColor = Color.PaleGreen
        'limpia el datagrid de cualquier tablestyle
        dgMaquinas.TableStyles.Clear()
        'finalmente agrega el tablestyle terminado
        dgMaquinas.TableStyles.Add(vTable)


    End Sub


#End Region

    ''' <summary>
    ''' Up and Down jump to one fixed field of the row above or below, whichever field of this row
    ''' had the key, so the column position is not kept. Other keys pass through untouched. A field
    ''' added to a row must also be added to its Handles list.
    ''' </summary>
    Private Sub _KeyDownNescafe(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown, TxtMoneda39.KeyDown, TxtMoneda38.KeyDown, TxtMoneda37.KeyDown, TxtMoneda36.KeyDown, TxtMoneda32.KeyDown, TxtMoneda33.KeyDown, TxtMoneda34.KeyDown, TxtMoneda40.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' TxtMoneda41 is in the Belen row's list.
                TxtMoneda41.Focus()
            Case Keys.Up
                TextBox30.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Belen row: Down goes to TxtMoneda50 of the Grano row, Up back to TxtMoneda17 of the Nescafe
    ''' row.
    ''' </summary>
    Private Sub _KeyDownBelen(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda49.KeyDown, TxtMoneda48.KeyDown, TxtMoneda47.KeyDown, TxtMoneda46.KeyDown, TxtMoneda45.KeyDown, TxtMoneda44.KeyDown, TxtMoneda43.KeyDown, TxtMoneda42.KeyDown, TxtMoneda41.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda50.Focus()
            Case Keys.Up
                TxtMoneda17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Grano row: Down goes to TxtMoneda61, Up to TxtMoneda41 of the Belen row.
    ''' </summary>
    Private Sub _KeyDownGrano(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda57.KeyDown, TxtMoneda56.KeyDown, TxtMoneda55.KeyDown, TxtMoneda54.KeyDown, TxtMoneda53.KeyDown, TxtMoneda58.KeyDown, TxtMoneda59.KeyDown, TxtMoneda60.KeyDown, TxtMoneda50.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda61.Focus()
            Case Keys.Up
                TxtMoneda41.Focus()
        End Select
    End Sub


End Class
End Namespace
