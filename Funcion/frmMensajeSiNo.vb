' A yes/no confirmation form in which the user must put SI or NO into TextBox19 before the accept
' button will close it. The S and N keys fill the box with the whole word, and the keystroke
' filter lets through only those letters, Enter and Backspace. Enter moves focus to btAceptarVe,
' whose handler checks the answer and either closes the form or shows a popup through Mensaje. On
' closing, the window's maximized state and any set colours are written back to OndaNet.xml in the
' executing assembly's folder.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Public Class frmMensajeSiNo
    Inherits System.Windows.Forms.Form
    Private ann As New Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet, ds2 As New DataSet, DsMover As New DataSet
    Private color1 As String, color2 As String
    Private da As SqlDataAdapter
    Private ser As New BD.ABD
    Private sql As String
    Private activo As Integer
    Private VencimientoFactura, ControlLimite, ModificaPrecio As Integer
    Private PorcientoDescuento, LimiteCredito, totalsaldo As Decimal
    Private StockNegativo As Integer
#Region " CONSTRUCTOR "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.KeyPreview = True
    End Sub
#End Region

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Dim dr As SqlDataReader
    ''' <summary>
    ''' Clears the answer and puts the cursor back in the box, so each time the form loads it starts
    ''' empty.
    ''' </summary>
    Public Sub Limpiar()
        TextBox19.Text = ""
        TextBox19.Focus()
    End Sub

    ''' <summary>
    ''' Rewrites only the matching add entries under configuration/Usuario and saves the file over
    ''' itself. A colour whose field is Nothing leaves its stored value untouched.
    ''' </summary>
    Private Sub frmMensajeSiNo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim mipath As Assembly
        Dim cad As String
        Dim vardir As String
        mipath = Assembly.GetExecutingAssembly
        cad = mipath.Location
        vardir = cad
        ' The path used is the folder of the running assembly, not the current working directory.
        vardir = System.IO.Path.GetDirectoryName(cad)
        Dim fic As New System.IO.FileInfo(vardir & "\OndaNet.xml")
        Dim xmlDato As New XmlDocument
        xmlDato.Load(fic.FullName)
        Dim nodo As XmlNode
        For Each nodo In xmlDato("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoEstado" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoColor1" AndAlso Me.color1 IsNot Nothing Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "frmMensajeSiNoColor2" AndAlso Me.color2 IsNot Nothing Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If
        Next
        xmlDato.Save(fic.FullName)
    End Sub

    Private Sub frmMensajeSiNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Limpiar()
        Me.Label4.ForeColor = Color.DarkRed
        Me.Label5.ForeColor = Color.DarkRed
    End Sub

    Private Sub frmMensajeSiNo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Because Keys.Enter and Keys.Back are 13 and 8, the allowed set is the letters S, I, N, O
    ''' plus carriage return and backspace. For example, typing X gives InStr 0, so KeyAscii becomes
    ''' 0 and the character is dropped via Handled.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim texto As Object
        texto = "SINO" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(texto, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                btAceptarVe.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptarVe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptarVe.Click
        ' Comparison uses the trimmed upper-case text, so an entry such as " si " is accepted,
        ' while an empty box or any other word keeps the form open.
        If TextBox19.Text = "" Or (TextBox19.Text.Trim.ToUpper <> "SI" And TextBox19.Text.Trim.ToUpper <> "NO") Then
            Mensaje("Debe ingresar SI o NO !!")
            TextBox19.Focus()
            Exit Sub
        End If
        Me.Close()
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A message of "0" shows nothing.
        If CStr(mensaje_desplegar) = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "OndaNet"
        WinPopup1.WinPopupMensaje = CStr(mensaje_desplegar)
        ' The popup shows itself, then fades out at ghost speed 25 and hides without user action.
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' With KeyPreview on, this runs before TextBox19's own KeyDown, so S or N sets the full word
    ''' wherever focus is on the form.
    ''' </summary>
    Private Sub frmMensajeSiNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.N Then
            TextBox19.Text = "NO"
            e.Handled = True
        End If
        If e.KeyCode = Keys.S Then
            TextBox19.Text = "SI"
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        If e.KeyCode = Keys.S Then
            TextBox19.Text = "SI"
            e.Handled = True
        End If
        If e.KeyCode = Keys.N Then
            TextBox19.Text = "NO"
            e.Handled = True
        End If
    End Sub

End Class
