' Loads the first worksheet of an Excel file into a DataTable on a background thread that starts
' when the form loads. Row 1 of the used range supplies the column names, and each later row
' becomes a DataRow of untyped values. Label updates and both events are marshalled to the UI
' thread with Invoke: one FilaAñadida per row, then ProcesoFinalizado once before the form closes.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Excel

Namespace Stock
Partial Public Class ImportarExcel

    Private ExcelFilePath As String
    Public dtResultado As Data.DataTable
    Public Event FilaAñadida(ByVal row As DataRow)
    Public Event ProcesoFinalizado(dtResultado As Data.DataTable)

    Public Sub New(ByVal excelPath As String)
        InitializeComponent()
        ExcelFilePath = excelPath
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim processThread As New Thread(AddressOf ProcessExcel)
        processThread.Start()
    End Sub

    Private Sub ProcessExcel()
        Dim excelApp As New Microsoft.Office.Interop.Excel.Application
        Dim excelWorkbook As Workbook = excelApp.Workbooks.Open(ExcelFilePath)
        Dim excelWorksheet As Worksheet = excelWorkbook.Sheets(1)
        Dim usedRange As Range = excelWorksheet.UsedRange
        Dim dt As New Data.DataTable
        Dim columnCount As Integer = usedRange.Columns.Count
        For columnIndex As Integer = 1 To columnCount
            ' Header cells in row 1 give the column names, and a duplicate header name makes
            ' Columns.Add throw.
            Dim columnName As String = CType(usedRange.Cells(1, columnIndex).Value, String)
            dt.Columns.Add(columnName, GetType(Object))
        Next
        Me.Invoke(Sub() ShowLoadingMessage("Cargando..."))
        For row As Integer = 2 To usedRange.Rows.Count
            ' With 11 used rows, sheet row 2 is shown as "Procesando fila 1 de 10".
            Me.Invoke(Sub() UpdateProgressLabel($"Procesando fila {row - 1} de {usedRange.Rows.Count - 1}"))
            Dim newRow As DataRow = dt.NewRow()
            For col As Integer = 1 To usedRange.Columns.Count
                Dim value As Object = usedRange.Cells(row, col).Value
                ' Excel cells are 1-based while DataRow columns are 0-based, so Excel column 1
                ' goes into DataRow column 0.
                newRow(col - 1) = value
            Next
            dt.Rows.Add(newRow)

            Me.Invoke(Sub() RaiseEvent FilaAñadida(newRow))
        Next
        excelWorkbook.Close()
        excelApp.Quit()
        Marshal.ReleaseComObject(excelWorkbook)
        Marshal.ReleaseComObject(excelApp)

        Me.Invoke(Sub() ShowLoadingMessage("Carga completada."))
        ' Handlers receive the table through the event argument, because dtResultado is assigned
        ' only after this call returns.
        Me.Invoke(Sub() RaiseEvent ProcesoFinalizado(dt))
        dtResultado = dt
        ' Keeps the completion message visible for one second before the form closes.
        Thread.Sleep(1000)
        Me.Close()
    End Sub

    Private Sub ShowLoadingMessage(message As String)
        LabelLoading.Text = message
    End Sub
    Private Sub UpdateProgressLabel(progressMessage As String)
        LabelProgress.Text = progressMessage
    End Sub

End Class
End Namespace
