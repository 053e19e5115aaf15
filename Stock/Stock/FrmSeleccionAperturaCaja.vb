Namespace Stock
''' <summary>
''' The choice of the cash opening to work with when the branch has several open (the motel's
''' screens): SetAperturas gives the openings (CODAPERTURA, NUMCAJA, CODCOBRADOR, NUMEROCAJA,
''' DESCOBRADOR); Aceptar (or a double click) answers OK with the chosen one's values.
''' </summary>
Public Class FrmSeleccionAperturaCaja
    Inherits System.Windows.Forms.Form

    Private ReadOnly grilla As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .MultiSelect = False,
                                                      .SelectionMode = DataGridViewSelectionMode.FullRowSelect}

    Public CodAperturaMotel As Long, NumCajaMotel As Long, CodCobradorMotel As Long
    Public NumeroCajaMotel As String = "", DesCobradorMotel As String = ""

    Public Sub New()
        Text = "Seleccione la caja"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 240)
        Dim aceptar As New Button With {.Text = "&Aceptar", .Dock = DockStyle.Bottom}
        Controls.Add(grilla)
        Controls.Add(aceptar)
        AcceptButton = aceptar
        AddHandler aceptar.Click, AddressOf Elegir
        AddHandler grilla.CellDoubleClick, AddressOf Elegir
    End Sub

    Public Sub SetAperturas(ByVal aperturas As DataTable)
        grilla.DataSource = aperturas
    End Sub

    Private Sub Elegir(ByVal sender As Object, ByVal e As EventArgs)
        If grilla.CurrentRow Is Nothing Then Return
        Dim fila As DataRow = CType(grilla.CurrentRow.DataBoundItem, DataRowView).Row
        CodAperturaMotel = CLng(fila("CODAPERTURA"))
        NumCajaMotel = CLng(fila("NUMCAJA"))
        CodCobradorMotel = CLng(fila("CODCOBRADOR"))
        NumeroCajaMotel = fila("NUMEROCAJA").ToString.Trim
        DesCobradorMotel = fila("DESCOBRADOR").ToString.Trim
        DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
