Imports System.Data.SqlClient

''' <summary>
''' The main database, through Abd.Abd: Conect comes from Total.xml beside the program. The
''' class holds an Abd.Abd rather than inheriting it, so that the projects that use BD.ABD do not
''' see the Abd namespace, whose name would hide the class wherever it is written as ABD alone.
''' </summary>
Public Class ABD
    Private ReadOnly base As New Global.Abd.Abd

    Public Property Conect As String
        Get
            Return base.Conect
        End Get
        Set(ByVal value As String)
            base.Conect = value
        End Set
    End Property

    Public Function Abrir() As SqlConnection
        Return base.Abrir()
    End Function

    Public Sub Abrir(ByRef sqlc As SqlConnection)
        base.Abrir(sqlc)
    End Sub

    Public Sub Cerrar(ByRef sqlc As SqlConnection)
        base.Cerrar(sqlc)
    End Sub

    Public Sub Leer()
        base.Leer()
    End Sub
End Class

''' <summary>
''' The scanned-image database under the name that Presupuesto gives it.
''' </summary>
Public Class BDDIG
    Inherits BDIMAGEN
End Class
