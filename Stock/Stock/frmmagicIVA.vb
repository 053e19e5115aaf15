Namespace Stock
''' <summary>
''' The VAT breakdown of a debit voucher (the '*' of the debit screens' VAT box): one line a rate of
''' the company, the amount typed and its tax at the rate's percentage, rounded to the decimals in Tag.
''' On Aceptar, ImporteTotal holds the taxed amount (TotalGrabada), the tax (TotalImpuesto), both
''' summed (TotalImporte) and the lines with an amount (MagicIVATable, as Funcion.MakeTableMIVA).
''' </summary>
Public Class frmmagicIVA
    Inherits System.Windows.Forms.Form

    ''' <summary>The breakdown that the screen had; its amounts fill the lines of their rates.</summary>
    Public mIva As DataTable
    Public ImporteTotal As New parametros

    Private ReadOnly grilla As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
    Private ReadOnly lineas As New DataTable

    Public Sub New()
        Dim aceptar As New Button With {.Text = "&Aceptar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
        Dim cancelar As New Button With {.Text = "&Cancelar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
        Text = "Discriminación de IVA"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(480, 260)
        Controls.AddRange(New Control() {grilla, aceptar, cancelar})
        AcceptButton = aceptar
        CancelButton = cancelar
        AddHandler aceptar.Click, AddressOf Aceptar_Click
        AddHandler grilla.CellEndEdit, AddressOf Grilla_CellEndEdit
    End Sub

    Private Sub frmmagicIVA_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lineas.Merge(New Funcion.Funcion().TraerDataTable("SELECT CODIVA AS Codigo, RTRIM(NUMIVA) AS NumIVA, RTRIM(DESIVA) AS Descripcion, ISNULL(PORCENTAJEIVA, 0) AS Porcentaje " &
                                                          "FROM IVA WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY PRIORIDAD, NUMIVA"))
        lineas.Columns.Add("Importe", GetType(Decimal)).DefaultValue = 0D
        lineas.Columns.Add("Impuesto", GetType(Decimal)).DefaultValue = 0D
        For Each fila As DataRow In lineas.Rows
            fila("Importe") = 0D : fila("Impuesto") = 0D
            If mIva IsNot Nothing Then
                For Each anterior As DataRow In mIva.Select("Codigo = '" & fila("Codigo").ToString & "'")
                    fila("Importe") = Val(Convert.ToString(anterior("Importe")).Replace(".", "").Replace(",", "."))
                    fila("Impuesto") = Val(Convert.ToString(anterior("Impuesto")).Replace(".", "").Replace(",", "."))
                Next
            End If
        Next
        grilla.DataSource = lineas
        grilla.Columns("Codigo").Visible = False
        For Each columna As DataGridViewColumn In grilla.Columns
            columna.ReadOnly = columna.Name <> "Importe"
        Next
    End Sub

    ''' <summary>The tax of a line: its amount at the rate's percentage.</summary>
    Private Sub Grilla_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim fila As DataRow = CType(grilla.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        fila("Impuesto") = Math.Round(CDec(fila("Importe")) * CDec(fila("Porcentaje")) / 100D, CInt(Val(Convert.ToString(Tag))))
    End Sub

    Private Sub Aceptar_Click(ByVal sender As Object, ByVal e As EventArgs)
        grilla.EndEdit()
        ImporteTotal.MagicIVATable = New Funcion.Funcion().MakeTableMIVA(New DataTable)
        For Each fila As DataRow In lineas.Select("Importe <> 0")
            ImporteTotal.TotalGrabada += CDec(fila("Importe"))
            ImporteTotal.TotalImpuesto += CDec(fila("Impuesto"))
            ImporteTotal.MagicIVATable.Rows.Add(fila("Codigo").ToString, fila("NumIVA"), fila("Descripcion"), CDec(fila("Importe")).ToString, CDec(fila("Impuesto")).ToString)
        Next
        ImporteTotal.TotalImporte = ImporteTotal.TotalGrabada + ImporteTotal.TotalImpuesto
    End Sub
End Class
End Namespace
