' Adds public fields with no logic to the partial parametros class: integer codes, names, lookup
' values, decimal totals and a table, all shared through a parametros instance.
Imports stock


Namespace stock
Partial Public Class parametros

    Public Nivel As Integer
    Public CodUsurio As Integer
    Public CodEmpresa As Integer
    Public CodSucursal As Integer
    Public Usuario As String
    Public Empresa As String
    Public Sucursal As String
    Public CodBuscar As String
    Public CodBuscarCuenta As Long
    Public NumBuscarCuenta As Long
    Public NumBuscar As String
    ''' <summary>
    ''' Decimal keeps these sums exact in base ten.
    ''' </summary>
    Public TotalImporte As Decimal

    Public TotalImpuesto As Decimal
    Public TotalGrabada As Decimal
    ''' <summary>
    ''' Starts as Nothing until some code assigns a DataTable.
    ''' </summary>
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
