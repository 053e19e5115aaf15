Namespace WinPopup

    ''' <summary>
    ''' Message toast that sits hidden on a form. Setting WinPopupAutoShow to True shows it with
    ''' WinPopupTitulo and WinPopupMensaje. With WinPopupAutoHide it goes away after a few
    ''' seconds, and with WinPopupGosth it first fades into the form's background, one step every
    ''' WinPopupGosthSpeed milliseconds. Without WinPopupAutoHide it stays until clicked.
    ''' </summary>
    Public Class WinPopup
        Inherits UserControl

        ''' <summary>Milliseconds the message stays before it hides or starts to fade.</summary>
        Private Const Espera As Integer = 3000
        Private Const Pasos As Integer = 20

        Private WithEvents lblTitulo As New Label With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
        Private WithEvents lblMensaje As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Private WithEvents tmrPopup As New Timer
        Private _autoShow As Boolean
        Private _paso As Integer
        Private _fondo, _letra As Color

        Public Sub New()
            MyBase.New()
            BorderStyle = BorderStyle.FixedSingle
            Visible = False
            lblTitulo.Font = New Font(Font, FontStyle.Bold)
            Controls.Add(lblMensaje)
            Controls.Add(lblTitulo)
        End Sub

        Public Property WinPopupTitulo As String
            Get
                Return lblTitulo.Text
            End Get
            Set(ByVal value As String)
                lblTitulo.Text = value
            End Set
        End Property

        Public Property WinPopupMensaje As String
            Get
                Return lblMensaje.Text
            End Get
            Set(ByVal value As String)
                lblMensaje.Text = value
            End Set
        End Property

        Public Property WinPopupAutoHide As Boolean

        Public Property WinPopupGosth As Boolean

        Public Property WinPopupGosthSpeed As Integer = 25

        Public Property WinPopupAutoShow As Boolean
            Get
                Return _autoShow
            End Get
            Set(ByVal value As Boolean)
                _autoShow = value
                If value Then Mostrar()
            End Set
        End Property

        Private Sub Mostrar()
            Restaurar()
            _fondo = BackColor
            _letra = ForeColor
            Visible = True
            BringToFront()
            tmrPopup.Interval = Espera
            tmrPopup.Start()
        End Sub

        ''' <summary>Stops a fade that is under way and puts the colours back.</summary>
        Private Sub Restaurar()
            tmrPopup.Stop()
            If _paso > 0 Then
                BackColor = _fondo
                ForeColor = _letra
                _paso = 0
            End If
        End Sub

        Private Sub tmrPopup_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPopup.Tick
            If Not WinPopupAutoHide Then
                tmrPopup.Stop()
            ElseIf WinPopupGosth AndAlso _paso < Pasos Then
                _paso += 1
                tmrPopup.Interval = Math.Max(1, WinPopupGosthSpeed)
                Dim destino As Color = If(Parent Is Nothing, SystemColors.Control, Parent.BackColor)
                BackColor = Mezclar(_fondo, destino)
                ForeColor = Mezclar(_letra, destino)
            Else
                Ocultar()
            End If
        End Sub

        Private Function Mezclar(ByVal desde As Color, ByVal hasta As Color) As Color
            Return Color.FromArgb((desde.R * (Pasos - _paso) + hasta.R * _paso) \ Pasos,
                                  (desde.G * (Pasos - _paso) + hasta.G * _paso) \ Pasos,
                                  (desde.B * (Pasos - _paso) + hasta.B * _paso) \ Pasos)
        End Function

        Private Sub Ocultar()
            Restaurar()
            Visible = False
        End Sub

        Private Sub Popup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click, lblTitulo.Click, lblMensaje.Click
            Ocultar()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then tmrPopup.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
