' Prints queued actions one at a time through one PrintDocument: AddJob starts printing when idle,
' OnPrintPage runs the current action, and OnEndPrint starts the next queued one.
Imports System.Drawing.Printing

Namespace Stock
Public Class PrintManager
    Private printDocument As PrintDocument
    Private printQueue As Queue(Of Action)
    Private currentJob As Action

    Public Sub New()
        printDocument = New PrintDocument()
        AddHandler printDocument.PrintPage, AddressOf OnPrintPage
        AddHandler printDocument.EndPrint, AddressOf OnEndPrint
        printQueue = New Queue(Of Action)()
    End Sub

    Private Sub OnPrintPage(sender As Object, e As PrintPageEventArgs)
        ' HasMorePages stays false, so each job prints one page.
        currentJob.Invoke()
    End Sub

    Private Sub OnEndPrint(sender As Object, e As PrintEventArgs)
        If printQueue.Count > 0 Then
            currentJob = printQueue.Dequeue()
            printDocument.Print()
        Else
            currentJob = Nothing
        End If
    End Sub

    Public Sub AddJob(job As Action)
        printQueue.Enqueue(job)
        ' A single queued job and no current job means nothing is printing; otherwise OnEndPrint
        ' starts this job later.
        If printQueue.Count = 1 AndAlso currentJob Is Nothing Then
            currentJob = printQueue.Dequeue()
            Try
                printDocument.Print()
            Catch
                ' Resetting on failure lets a later AddJob start printing again.
                currentJob = Nothing
                Throw
            End Try
        End If
    End Sub

    Public Sub SetPrinter(printerName As String)
        printDocument.PrinterSettings.PrinterName = printerName
        ' The new name stays set even when this throws.
        If Not printDocument.PrinterSettings.IsValid Then
            Throw New InvalidOperationException("La impresora especificada no es válida")
        End If
    End Sub
End Class
End Namespace
