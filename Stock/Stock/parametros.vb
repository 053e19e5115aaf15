' Holds values in public fields with no logic of their own: user, company and branch codes and
' names, a level, search codes, numbers and descriptions, three decimal totals, a DataTable and
' four generic string fields.
Imports Microsoft.VisualBasic

Namespace Stock
Public Class parametros
    Public Nivel As Integer
    Public CodUsurio As Integer
    Public CodEmpresa As Integer
    Public CodSucursal As Integer
    Public Usuario As String
    Public Empresa As String
    Public Sucursal As String

    Public CodBuscar As String
    Public CodBuscarCuenta As Int64
    Public NumBuscarCuenta As Int64
    Public NumBuscar As String
    Public TotalImporte As Decimal
    Public TotalImpuesto As Decimal
    Public TotalGrabada As Decimal
    Public MagicIVATable As DataTable
    Public CodigoBuscar As String
    Public NumeroBuscar As String
    Public DescripcionBuscar As String
    Public Campo1 As String
    Public Campo2 As String
    Public Campo3 As String
    Public Campo4 As String
End Class
End Namespace
