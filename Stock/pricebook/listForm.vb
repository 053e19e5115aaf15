' Declares the controls held by a Windows Forms form in the pricebook namespace, marked as
' designer generated, plus a few private strings and integers and one public string. Each control
' is a Friend field declared WithEvents, so other code in the same assembly can reach it and event
' handlers can bind to it through Handles clauses. The Imports bring the printing, drawing and
' SqlClient namespaces into scope for the whole file. Being a partial class, it joins with the
' form's other declarations into one listForm type.
Imports EaseWinControl.CommonMethods
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data.SqlClient
Namespace pricebook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class listForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on each control field lets methods with a Handles clause receive its events;
    ''' assigning a different control to one of these fields detaches those handlers from the old
    ''' instance and attaches them to the new one, so swap controls only through the field.
    ''' </summary>
    Friend WithEvents noteCk As Windows.Forms.CheckBox
    Friend WithEvents catck As Windows.Forms.CheckBox
    Friend WithEvents suppck As Windows.Forms.CheckBox
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents findLabel As Windows.Forms.Label
    Friend WithEvents CountLabel As Windows.Forms.Label
    Friend WithEvents BuildBut As Windows.Forms.Button
    Friend WithEvents linkCk As Windows.Forms.CheckBox
    Friend WithEvents BuildCk As Windows.Forms.CheckBox
    Friend WithEvents partSalesBut As Windows.Forms.Button
    Friend WithEvents BackOrderCk As Windows.Forms.CheckBox
    Friend WithEvents picBut As Windows.Forms.Button
    Friend WithEvents Label34 As Windows.Forms.Label
    Friend WithEvents Label35 As Windows.Forms.Label
    Friend WithEvents bkorderLabel As Windows.Forms.Label
    Friend WithEvents Label31 As Windows.Forms.Label
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents Label26 As Windows.Forms.Label
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents exitprintbut As Windows.Forms.Button
    Friend WithEvents orderbut As Windows.Forms.Button
    Friend WithEvents printmarkBut As Windows.Forms.Button
    Friend WithEvents PrintNoteBut As Windows.Forms.Button
    Friend WithEvents printlistbut As Windows.Forms.Button
    Friend WithEvents StkValueBut As Windows.Forms.Button
    Friend WithEvents salesAllGraphBut As Windows.Forms.Button
    Friend WithEvents totvalueBut As Windows.Forms.Button
    Friend WithEvents Label29 As Windows.Forms.Label
    Friend WithEvents PictureBox3 As Windows.Forms.PictureBox
    Friend WithEvents salesSpredBut As Windows.Forms.Button
    Friend WithEvents Label30 As Windows.Forms.Label
    Friend WithEvents Panel4 As Windows.Forms.Panel
    Friend WithEvents deadBut As Windows.Forms.Button
    Friend WithEvents monthPanel As Windows.Forms.Panel
    ''' <summary>
    ''' Twelve radio buttons numbered 1 to 12 are declared here in descending order; declaration
    ''' order has no effect on their layout or tab order, which come from the properties set on each
    ''' control.
    ''' </summary>
    Friend WithEvents monthOPT12 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT11 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT7 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT10 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT9 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT8 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT6 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT5 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT4 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT3 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT2 As Windows.Forms.RadioButton
    Friend WithEvents monthOPT1 As Windows.Forms.RadioButton
    Friend WithEvents yearCK As Windows.Forms.CheckBox
    Friend WithEvents YearOPT3 As Windows.Forms.RadioButton
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents BuyLabel As Windows.Forms.Label
    Friend WithEvents DepLabel As Windows.Forms.Label
    Friend WithEvents DepthLabel As Windows.Forms.Label
    Friend WithEvents WidLabel As Windows.Forms.Label
    Friend WithEvents WidthLabel As Windows.Forms.Label
    Friend WithEvents Label37 As Windows.Forms.Label
    Friend WithEvents HeightLabel As Windows.Forms.Label
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents WeightLabel As Windows.Forms.Label
    Friend WithEvents qutstockbut As Windows.Forms.Button
    Friend WithEvents grafhsalessupplierBut As Windows.Forms.Button
    Friend WithEvents sales1suppBut As Windows.Forms.Button
    Friend WithEvents ChCatBut As Windows.Forms.Button
    Friend WithEvents ChGroupBut As Windows.Forms.Button
    Friend WithEvents ChSuppBut As Windows.Forms.Button
    Friend WithEvents Label36 As Windows.Forms.Label

    ''' <summary>
    ''' These private fields have no initializers, so the strings start as Nothing and the integers
    ''' as 0 until something assigns them; code that reads them must cope with those starting
    ''' values.
    ''' </summary>
    Private taglink As String
    Private listage As String
    Private repeat As Integer
    Private pag As Integer
    Private start As Integer
    Private ckexit As Integer
    Private findin As String
    ''' <summary>
    ''' caption is the only Public field declared here, so code outside the assembly can read and
    ''' write it too; it is a plain field, separate from the form's Text property.
    ''' </summary>
    Public caption As String
    Private Hgt As Integer
    Private topp As Integer
    Private Ipos As Integer
End Class
End Namespace
