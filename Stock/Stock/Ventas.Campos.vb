' Declares private state for the Ventas form, held per form instance; with Option Strict Off,
' assignments to these fields may use implicit narrowing conversions.
#Region " Imports "

Option Strict Off
Imports System.Data
Imports System.Data.SqlClient
Imports APIShopping.API
Imports stock.ModuloFacturacion
Imports Funcion
Imports Funcion.Importes
Imports Funcion.Cadenas
Imports MetroFramework
Imports stock.FEACCBLACK
Imports stock.FELIBRE
Imports EsquemasFacturacionElectronica
Imports EsquemasFacturacionElectronica.Esquemas
Imports System.ComponentModel
Imports System.Data.OleDb


#End Region

Namespace stock

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

#Region "Variables Globales"


    ''' <summary>
    ''' Decimal fields start at zero until assigned.
    ''' </summary>
    Private PORIVA As Decimal
    Private COIVA As Decimal

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string.
    ''' </summary>
    Private rango1 As String
    Private rango2 As String

    Private numtalle As String


#End Region

End Class
End Namespace
