' Prints a Crystal report as plain text lines on a configured paper size. The write-only
' properties store the report, paper name and size, margins and printer name. Imprimir exports the
' report to character-separated text and keeps that text open in a stream reader. The page handler
' reads the shared reader line by line, draws as many lines as fit between the margins, and asks
' for more pages until the text runs out, so Imprimir must run before pages are requested.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Reportes
Public Class ImprimirPredefinido
    Dim fuente As Font
    ''' <summary>
    ''' Holds the exported text; its read position carries over between pages, so each page resumes
    ''' where the previous one stopped.
    ''' </summary>
    Dim aImprimir As System.IO.StreamReader
    Dim documento As System.Drawing.Printing.PrintDocument

    WriteOnly Property NombrePapel() As String
        Set(ByVal Value As String)
            vNombrePapel = Value
        End Set
    End Property
    Private vNombrePapel As String

    WriteOnly Property AnchoPapel() As Single
        Set(ByVal Value As Single)
            vAnchoPapel = Value
        End Set
    End Property
    Private vAnchoPapel As Single

    WriteOnly Property AltoPapel() As Single
        Set(ByVal Value As Single)
            vAltoPapel = Value
        End Set
    End Property
    Private vAltoPapel As Single

    WriteOnly Property Reporte() As ReportDocument
        Set(ByVal Value As ReportDocument)
            vReporte = Value
        End Set
    End Property
    Private vReporte As ReportDocument

    WriteOnly Property NombreImpresora() As String
        Set(ByVal Value As String)
            vNombreImpresora = Value
        End Set
    End Property
    Private vNombreImpresora As String

    WriteOnly Property Margen() As System.Drawing.Printing.Margins
        Set(ByVal Value As System.Drawing.Printing.Margins)
            vMargen = Value
        End Set
    End Property
    Private vMargen As System.Drawing.Printing.Margins

    Private Function CrearPapel() As System.Drawing.Printing.PaperSize
        ' The Single width and height are converted to the integer dimensions that PaperSize
        ' takes.
        Return New System.Drawing.Printing.PaperSize(vNombrePapel, vAnchoPapel, vAltoPapel)
    End Function

    Sub Imprimir()
        ' Any reader from an earlier call is closed first, so a new run starts from the top of a
        ' fresh export.
        If Not (aImprimir Is Nothing) Then
            aImprimir.Close()
            aImprimir = Nothing
        End If
        Try
            vReporte.ExportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.NoDestination
            vReporte.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.CharacterSeparatedValues
            ' The disk export is wrapped on its own: a failure there is only written to debug
            ' output, and the stream export below still runs.
            Try
                vReporte.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.TabSeperatedText, "C:\HOLA.xls")
            Catch mierrorDisco As Exception
                System.Diagnostics.Debug.WriteLine(mierrorDisco.ToString)
            End Try
            aImprimir = (New System.IO.StreamReader(vReporte.ExportToStream(CrystalDecisions.[Shared].ExportFormatType.CharacterSeparatedValues), System.Text.Encoding.Default, True))
        Catch mierror As Exception
            ' On failure the error is shown and no reader is left to print.
            MsgBox(mierror.ToString)
        End Try
    End Sub

    Private Sub documento_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ev.PageSettings.PaperSize = CrearPapel()
        ev.PageSettings.Margins = Me.vMargen
        ' When there is no reader, because Imprimir was not called or failed, the page is left
        ' blank and printing ends.
        If aImprimir Is Nothing Then
            ev.HasMorePages = False
            Exit Sub
        End If
        Dim linea As String
        Dim lineasPorPag As [Single] = 0
        Dim xPos, margenSup As Single
        Dim yPos As Single = 0
        Dim cuenta As Integer = 0
        xPos = ev.MarginBounds.Left
        margenSup = ev.MarginBounds.Top
        linea = Nothing
        fuente = New Font("Draft 20cpi", 10)
        Dim formato As New StringFormat()
        ' Example: a margin area 900 units tall with a font 15 units high gives 60 lines, drawn
        ' while cuenta runs from 0 to 59.
        lineasPorPag = ev.MarginBounds.Height / fuente.GetHeight(ev.Graphics)
        While cuenta < lineasPorPag
            linea = aImprimir.ReadLine()
            If linea Is Nothing Then
                Exit While
            End If
            ' With a top margin of 100 and a font height of 15, the third line (cuenta 2) lands at
            ' 130.
            yPos = margenSup + (cuenta * fuente.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(linea, fuente, Brushes.Black, xPos, yPos, formato)
            cuenta += 1
        End While
        formato.Dispose()
        fuente.Dispose()
        ' A null line means the stream ran out and printing stops. A full page with text still
        ' left in the stream requests another page.
        If Not (linea Is Nothing) AndAlso aImprimir.Peek() >= 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub

End Class
End Namespace
