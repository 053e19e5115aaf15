Option Strict Off
Option Explicit On 
Namespace Stock
Partial Public Class Reposicion2
	Inherits System.Windows.Forms.Form

End Class
End Namespace
