' Reads a SQL Server connection string from the "Conect" entry under configuration/Usuario in
' Total_Producto.xml, which sits beside the running assembly, when an instance is built, then
' opens connections with it. Abrir without arguments reuses one connection held by the instance,
' while the overloads open a caller's connection only if it is closed.
Imports System.Data.SqlClient
Imports System.IO

Public Class BDIMAGEN
    Public Conect As String

    ''' <summary>
    ''' Held for the life of the instance, so repeated Abrir calls return this same object.
    ''' </summary>
    Dim cnn As New SqlConnection

    Public Function Abrir() As SqlConnection
        If cnn.State = ConnectionState.Closed Then
            cnn.ConnectionString = Conect
            cnn.Open()
        End If
        Return cnn
    End Function
    Public Sub Abrir(ByRef sqlc As SqlConnection)
        If sqlc.State = ConnectionState.Closed Then
            sqlc.ConnectionString = Conect
            sqlc.Open()
        End If
    End Sub
    Public Sub Abrir1(ByRef sqlc As SqlConnection)
        If sqlc.State = ConnectionState.Closed Then
            sqlc.ConnectionString = Conect
            sqlc.Open()
        End If
    End Sub

    Public Sub Cerrar(ByRef sqlc As SqlConnection)
        sqlc.Close()
    End Sub
    Public Sub Leer()

        Dim im As System.Reflection.Assembly
        im = System.Reflection.Assembly.GetExecutingAssembly()
        Dim pathPrincipalAbsolutoDeEstaApp As String
        pathPrincipalAbsolutoDeEstaApp = im.Location
        Dim strStartupPath As String
        strStartupPath = pathPrincipalAbsolutoDeEstaApp
        strStartupPath = IO.Path.GetDirectoryName(pathPrincipalAbsolutoDeEstaApp)
        ' Load throws if this file is missing, so construction fails.
        Dim fin As New FileInfo(strStartupPath & "\Total_Producto.xml")

        Dim wr As New Xml.XmlDocument
        wr.Load(fin.FullName)
        Dim y As Xml.XmlNode

        For Each y In wr("configuration")("Usuario")

            If y.Name = "add" Then
                ' If several entries have key "Conect", the last one wins; an entry without a key
                ' attribute makes this line throw.
                If y.Attributes.GetNamedItem("key").Value = "Conect" Then
                    Conect = y.Attributes.GetNamedItem("value").Value

                End If
            End If
        Next

    End Sub


    Public Sub New()
        ' Conect is filled here, before any Abrir call uses it.
        Leer()

    End Sub
End Class
