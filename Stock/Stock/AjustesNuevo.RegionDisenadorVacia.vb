Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports sentAuditoria.sentAuditoria
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region


End Class
End Namespace
