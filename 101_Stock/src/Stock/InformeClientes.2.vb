Imports System.Data.SqlClient

Namespace stock
Partial Public Class InformeClientes
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
