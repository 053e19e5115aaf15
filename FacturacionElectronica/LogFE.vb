Imports System.IO

''' <summary>
''' The log of a document's sending: each line is kept (getLog shows them), written to the console
''' and, for a named log, added to LogFE\&lt;name&gt;.log beside the program.
''' </summary>
Public Class LogFE

    Public Enum LogType
        NORMAL
        Informativo
        TRACE
        ConsoleAndFile
        Successful
    End Enum

    Private ReadOnly nombre As String
    Private ReadOnly lineas As New Text.StringBuilder

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(ByVal nombre As String)
        Me.nombre = If(nombre, "")
    End Sub

    ''' <summary>Everything registered so far, a line each.</summary>
    Public ReadOnly Property Texto As String
        Get
            SyncLock lineas
                Return lineas.ToString
            End SyncLock
        End Get
    End Property

    Public Sub Register(ByVal data As String, Optional ByVal type As LogType = LogType.NORMAL)
        Dim linea As String = Now.ToString("dd/MM/yyyy HH:mm:ss") & " [" & type.ToString & "] " & data
        SyncLock lineas
            lineas.AppendLine(linea)
        End SyncLock
        Console.WriteLine(linea)
        If nombre <> "" OrElse type = LogType.ConsoleAndFile Then
            Try
                Dim carpeta As String = Path.Combine(Path.GetDirectoryName(GetType(LogFE).Assembly.Location), "LogFE")
                Directory.CreateDirectory(carpeta)
                File.AppendAllText(Path.Combine(carpeta, If(nombre = "", "FacturacionElectronica", nombre) & ".log"), linea & Environment.NewLine)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End If
    End Sub

End Class
