Imports System.Drawing.Printing
Imports System.Globalization.DateTimeFormatInfo
Imports System.Globalization.CultureInfo
Imports BD.CapaNegocio
Imports BD.CapaServicio

Namespace Stock
Partial Public Class Reposicion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
