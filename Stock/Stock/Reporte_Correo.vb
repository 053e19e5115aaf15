' Lets the user pick a movement category and a date, fetches that day's data for the category
' through funcion, builds a PDF from it in memory with CrearPDFEnMemoria and writes the bytes to a
' file chosen in a save dialog. cargarcombobox fills the category list on load and on clear, and
' cmdMostrar_Click maps the selected category text to a suggested file name, a report title and a
' query. The item texts added to ComboBox1 must match the Case labels in cmdMostrar_Click
' character for character, so adding a category means adding both.
Namespace Stock
Partial Public Class Reporte_Correo

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub
    ''' <summary>
    ''' Clearing first keeps repeated calls from load and from cmdLimpiar_Click from duplicating
    ''' items, and selecting index 0 leaves a category selected before cmdMostrar_Click reads
    ''' SelectedItem.
    ''' </summary>
    Private Sub cargarcombobox()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("FACTURACION") '' SE AGREGA AQUI EL NOMBRE DE CADA ITEM
        ComboBox1.Items.Add("AJUSTES")
        ComboBox1.Items.Add("NOTA DE CREDITO")
        ComboBox1.Items.Add("MODIFICACION DE PRECIO")
        ComboBox1.Items.Add("INVENTARIO")
        ComboBox1.Items.Add("PRESUPUESTOS")
        ComboBox1.Items.Add("CIERRE DE CAJA")
        ComboBox1.Items.Add("RECIBOS")
        ComboBox1.Items.Add("RECIBOS DESDE NORVODOR")
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds the PDF before the save dialog opens, so a cancelled dialog simply discards the bytes
    ''' already produced.
    ''' </summary>
    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        Dim pdfMemoria As Byte() = Nothing
        Dim n As String = ""
        Dim asunto As String = ""
        Dim adjuntos As String = ""
        Dim dt As DataTable = Nothing
        Dim vfecha As String = Fecha1.Text

        ' Both the unfilled mask text and an empty string count as no date, so the report is only
        ' built once the field holds something.
        If Fecha1.Text = "  /  /    " Or Fecha1.Text = "" Then
            Mensaje("Ingrese una Fecha", Nothing)
            Fecha1.Focus()
        Else
            ' Each of the nine items added by cargarcombobox has a matching Case here; the text,
            ' not the index, decides which query runs.
            Select Case ComboBox1.SelectedItem.ToString() 'selected el item del combobox
                Case "FACTURACION" ' SE AGREGA AQUI EL CASE DE CADA NOMBRE
                    ' adjuntos is only the file name suggested in the save dialog, n is the title
                    ' handed to CrearPDFEnMemoria, and the date goes to both the query and the PDF
                    ' as the raw field text.
                    adjuntos = "reporte_facturas.pdf"
                    n = "Reporte de Movimientos. Productos Facturados en Negativo"
                    dt = funcion.obtenermensajefac(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "PRESUPUESTOS"
                    adjuntos = "reporte_presupuesto.pdf"
                    n = "Reporte de Movimientos. Presupuestos emitidos"
                    dt = funcion.obtenermensajepre(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "AJUSTES"
                    adjuntos = "reporte_ajustes.pdf"
                    n = "Reporte de Movimientos. Ajustes realizados"
                    dt = funcion.obtenermensajeaju(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "NOTA DE CREDITO"
                    adjuntos = "reporte_nc.pdf"
                    n = "Reporte de Movimientos. Nota de Créditos Emitidos"
                    dt = funcion.obtenermensajenc(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "INVENTARIO"
                    adjuntos = "reporte_inv.pdf"
                    n = "Reporte de Movimientos. Inventario"
                    dt = funcion.obtenermensajeinve(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "MODIFICACION DE PRECIO"
                    adjuntos = "reporte_modpre.pdf"
                    n = "Reporte de Movimientos. Modificación de Precio"
                    asunto = "Reporte de modificación de precios"
                    dt = funcion.obtenermensajemp(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "RECIBOS"
                    adjuntos = "reporte_recibos.pdf"
                    n = "Reporte de Movimientos. Recibos emitidos"
                    asunto = "Reporte de modificación de precios"
                    dt = funcion.obtenermensajeREC(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "RECIBOS DESDE NORVODOR"
                    adjuntos = "reporte_norvodor.pdf"
                    n = "Reporte de Movimientos. Recibos emitidos desde norvodor"
                    asunto = "Reporte de modificación de precios"
                    dt = funcion.obtenermensajeAJE(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
                Case "CIERRE DE CAJA"
                    adjuntos = "reporte_cierre.pdf"
                    n = "Reporte de Movimientos. Cierre de Caja"
                    dt = funcion.obtenermensajeCIERRE(vfecha)
                    pdfMemoria = CrearPDFEnMemoria(dt, n, vfecha) ' Se crea el pdf
            End Select
            ' Using disposes the dialog once the file is written or the dialog is cancelled.
            Using sfd As New SaveFileDialog()
                sfd.Filter = "Archivo PDF (*.pdf)|*.pdf"
                sfd.FileName = adjuntos

                If sfd.ShowDialog() = DialogResult.OK Then
                    ' WriteAllBytes replaces any existing file at the chosen path.
                    System.IO.File.WriteAllBytes(sfd.FileName, pdfMemoria)
                    MessageBox.Show("PDF guardado correctamente.")
                End If
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Starts with the category list filled and the date blank, so the user must enter a date
    ''' before cmdMostrar_Click builds anything.
    ''' </summary>
    Private Sub Reporte_Correo_Load(sender As Object, e As EventArgs) Handles Me.Load
        cargarcombobox()
        Fecha1.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the form to its load state: blank date and the first category selected.
    ''' </summary>
    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        Fecha1.Text = ""
        cargarcombobox()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Shows whatever message Fecha1 itself holds after validation, then adds a prompt when the
    ''' field was left empty.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
        If Fecha1.Text = "" Then
            Mensaje("Ingrese una fecha", Nothing)
        End If
    End Sub
End Class
End Namespace
