' Lets the user choose a printer before printing. cambiarimpresora centres a panel on the form,
' lists the installed printers and preselects the one stored in DETPC for the code in
' TextBox3.Tag. The print button then hands the chosen name and codigopresupuesto.Text to
' Imprimir.
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

#Region "UTILIDADES"

    Private Sub btncambiar_Click(sender As Object, e As EventArgs) Handles btncambiar.Click
        paneleleccionimpresora.Visible = False
        cambiarimpresora()
    End Sub
#End Region

#Region "CAMBIAR IMPRESORA"
    Public Sub cambiarimpresora()

        Dim ancho As Integer = Me.Width
        Dim aloo As Integer = Me.Height

        Dim anchomio As Integer = panelcambiarimpresoras.Width
        Dim aloomio As Integer = panelcambiarimpresoras.Height

        ' Integer division centres the panel: a form 800 wide and a panel 400 wide gives x = 200.
        Dim topeeneJE As Integer = (ancho - anchomio) \ 2

        Dim topeenI As Integer = (aloo - aloomio) \ 2
        panelcambiarimpresoras.Location = New Point(topeeneJE, topeenI)

        cargarImpresoras()

        panelcambiarimpresoras.Visible = True
        panelcambiarimpresoras.BringToFront()
        comboimpresoras.Focus()
    End Sub
    Public Sub cargarImpresoras()
        ' Clearing first keeps printer names from being listed twice when the panel is reopened.
        comboimpresoras.Items.Clear()

        Dim installedPrinters As String() = PrinterSettings.InstalledPrinters.Cast(Of String)().ToArray()

        For Each impresora As String In installedPrinters
            comboimpresoras.Items.Add(impresora)
        Next

        Dim CODCOMPROBANTE As String = CStr(TextBox3.Tag)
        ' Preselects the printer saved in DETPC for the code held in TextBox3.Tag.
        comboimpresoras.Text = Principal.funcion.ExecuteScalar("SELECT IMPRESORA FROM DETPC WHERE CODCOMPROBANTE = " & CODCOMPROBANTE)

    End Sub
    Private Sub btnimprimirimpresora_Click(sender As Object, e As EventArgs) Handles btnimprimirimpresora.Click
        Dim IMPRESORA As String = comboimpresoras.Text
        panelcambiarimpresoras.Visible = False
        ' Whatever text the combo shows is sent, even if it was typed in rather than picked from
        ' the list.
        Imprimir(IMPRESORA, codigopresupuesto.Text, "")
    End Sub

    Private Sub btncancelartodo_Click(sender As Object, e As EventArgs) Handles btncancelartodo.Click
        panelcambiarimpresoras.Visible = False
    End Sub


#End Region
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged

    End Sub

End Class
End Namespace
