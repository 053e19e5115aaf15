Imports System.ComponentModel

''' <summary>
''' A picture box and a label cover the control; the control itself only paints the one-pixel border
''' around them.
''' </summary>
<DefaultProperty("Text"), DefaultEvent("Click")> Public Class NewFlatButton : Inherits UserControl : Implements IButtonControl

    Private WithEvents theForm As Form

    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Click As ClickEventHandler

    Dim _backcolor As Color
    Dim _backcolorDefault As Color = Color.FromKnownColor(KnownColor.Control)
    Dim _backcolorFocus As Color
    Dim _backcolorDown As Color
    Dim _bordercolor As Color
    Dim _bordercolorFocus As Color
    Dim _imagemargin As Integer
    Dim _showFocus As Boolean
    Dim _image As Image
    Dim _imageSmooth As Image
    Dim _imageRaised As Image
    Dim _imageDown As Image
    Dim _dialogResult As DialogResult
    Dim _text As String
    Dim blueBorder As Boolean = False
    ''' <summary>
    ''' Set for the length of a click so the SetMouseLeave that follows keeps a hover look instead
    ''' of resetting.
    ''' </summary>
    Dim keepDown As Boolean = False

    'required for tabbling with overriden controls
    Public Overridable Property DialogResult() As DialogResult Implements _
        System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return _dialogResult
        End Get
        Set(ByVal Value As DialogResult)
            _dialogResult = Value
        End Set
    End Property

    ''' <summary>
    ''' Left empty, so becoming the form's default button does not change how this control looks.
    ''' </summary>
    Public Overridable Sub NotifyDefault(ByVal value As Boolean) Implements _
        System.Windows.Forms.IButtonControl.NotifyDefault
    End Sub

    Public Sub New()
        MyBase.New()

        theForm = Me.ParentForm
        InitializeComponent()

        ' Every hover change invalidates, so double buffering with all painting done in WM_PAINT
        ' keeps the border from flickering.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        _backcolor = Color.FromKnownColor(KnownColor.Control)
        _bordercolor = Color.Black
        _bordercolorFocus = Color.FromArgb(10, 36, 106) 'user focus dark blue
        _backcolorFocus = Color.FromArgb(182, 189, 210) 'user focus light blue
        _backcolorDown = Color.FromArgb(133, 146, 181) 'slightly lighter dark blue
        _imagemargin = 5
        _text = Me.Name
        _showFocus = False
        ' Not a tab stop until ShowFocus turns it on.
        Me.TabStop = False
        _dialogResult = System.Windows.Forms.DialogResult.None

    End Sub

    'we can modify caption of the button if we need to later on
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
    DefaultValue(""), Browsable(True)> Overrides Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
            ' The label shows the caption; _text is kept for the access key lookup.
            label.text = value
            Invalidate()
        End Set
    End Property

    'back color property of the user control
    <DefaultValue(GetType(Color), "Control")> Overrides Property BackColor() As Color
        Get
            Return _backcolor
        End Get
        Set(ByVal Value As Color)
            _backcolor = Value
            If Not blueBorder Then
                label.BackColor = Value
                picture.BackColor = Value
            End If
            Invalidate()
        End Set
    End Property

    'back color property of the user control when focused
    <DefaultValue(GetType(Color), "182, 189, 210")> Property BackColorFocus() As Color
        Get
            Return _backcolorFocus
        End Get
        Set(ByVal Value As Color)
            _backcolorFocus = Value
            Invalidate()
        End Set
    End Property

    'back color property of the user control while down
    <DefaultValue(GetType(Color), "133, 146, 181")> Property BackColorDown() As Color
        Get
            Return _backcolorDown
        End Get
        Set(ByVal Value As Color)
            _backcolorDown = Value
            Invalidate()
        End Set
    End Property


    'border color property of the user control
    <DefaultValue(GetType(Color), "Black")> Property BorderColor() As Color
        Get
            Return _bordercolor
        End Get
        Set(ByVal Value As Color)
            _bordercolor = Value
            Invalidate()
        End Set
    End Property

    'border color property of the user control when focused
    <DefaultValue(GetType(Color), "10, 36, 106")> Property BorderColorFocus() As Color
        Get
            Return _bordercolorFocus
        End Get
        Set(ByVal Value As Color)
            _bordercolorFocus = Value
            Invalidate()
        End Set
    End Property

    'the width of the margined picture
    <DefaultValue(5)> Property ImageMargin() As Integer
        Get
            Return _imagemargin
        End Get
        Set(ByVal Value As Integer)
            _imagemargin = Value
            LayOutControls() 'make sure to reposition
        End Set
    End Property

    'the picture
    <DefaultValue(GetType(Image), Nothing)> Property Image() As Image
        Get
            Return _image
        End Get
        Set(ByVal Value As Image)
            _image = Value
            _imageSmooth = Nothing
            _imageRaised = Nothing
            _imageDown = Nothing
            ' The smooth image has to be in the picture box before LayOutControls, which sizes
            ' from picture.Image.
            SetImageSmooth()
            Invalidate()
            LayOutControls() 'make sure to reposition
        End Set
    End Property

    'the text alignment property of the control
    <DefaultValue(ContentAlignment.MiddleCenter)> Property TextAlign() As ContentAlignment
        Get
            Return label.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            label.TextAlign = Value
        End Set
    End Property

    'show focus property of control
    <DefaultValue(False)> Overloads Property ShowFocus() As Boolean
        Get
            Return _showFocus
        End Get
        Set(ByVal Value As Boolean)
            _showFocus = Value
            'showfocus determines the tabstop property
            Me.TabStop = Value
        End Set
    End Property

    ''' <summary>
    ''' Called by the access key and by a form using this as its accept or cancel button.
    ''' </summary>
    Public Overridable Sub PerformClick() Implements _
        System.Windows.Forms.IButtonControl.PerformClick
        SetMouseOver()
        clickHandler(Me, Nothing)
        ' The SetMouseLeave inside clickHandler only clears keepDown, because the label shows the
        ' focus colour rather than the down colour; this call restores the normal look.
        SetMouseLeave()
    End Sub

    Private Sub SetMouseOver()
        blueBorder = True
        label.BackColor = _backcolorFocus
        picture.BackColor = _backcolorFocus
        SetImageRaised()
        Invalidate()
    End Sub

    Private Sub SetMouseLeave()
        blueBorder = False
        ' After a mouse or key press the label still has the down colour, so the hover look comes
        ' back rather than the plain one. The flag is cleared either way.
        If keepDown Then
            keepDown = False
            If label.BackColor.Equals(_backcolorDown) Then
                SetMouseOver()
            End If
        Else
            label.BackColor = _backcolor
            picture.BackColor = _backcolor
            SetImageSmooth()
            Invalidate()
        End If
    End Sub

    Private Sub SetMouseDown()
        blueBorder = True
        label.BackColor = _backcolorDown
        picture.BackColor = _backcolorDown
        SetImageDown()
        Invalidate()
    End Sub

    'mouse enter event of the label and picture - make raised
    Private Sub label_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles label.MouseEnter, picture.MouseEnter
        SetMouseOver()
        Debug.WriteLine("MousEnter handled")
    End Sub

    'mouse down event of the label and picture - make down
    Private Sub label_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles label.MouseDown, picture.MouseDown
        SetMouseDown()
        Debug.WriteLine("MouseDown handled")
    End Sub

    'mouse up event of the label and picture - we should not get here
    'because we won't be raising any events on mouse down so if it happens
    'it's because the button is disabled
    Private Sub label_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles label.MouseUp, picture.MouseUp
        'nothing
    End Sub

    'mouse leave event of the label and picture - reset settings
    Private Sub label_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles label.MouseLeave, picture.MouseLeave
        SetMouseLeave()
        Debug.WriteLine("MouseLeave handled")
    End Sub

    'mouse move event of label - when clicking down on label drag will work
    Private Sub label_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles label.MouseMove, picture.MouseMove

        ' Moving with the left button held shows the pressed look, so dragging out and back in
        ' keeps the button pressed.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            SetMouseDown()
        Else
            SetMouseOver()
        End If

    End Sub

    'enter event of the button
    Private Sub NewFlatButton_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Enter
        ' Focus shows the hover look only when ShowFocus is on; leaving always resets.
        If ShowFocus Then
            SetMouseOver()
        End If


    End Sub

    'leave event of the button
    Private Sub NewFlatButton_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Leave
        SetMouseLeave()
    End Sub

    'paint event - draws the border
    Private Sub NewFlatButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If blueBorder Then
            ' DrawRectangle covers width plus one pixels, so Width - 1 keeps the right and bottom
            ' edges inside the control.
            Using borderPen As New Pen(_bordercolorFocus)
                e.Graphics.DrawRectangle(borderPen, 0, 0, Width - 1, Height - 1)
            End Using
        Else
            Using borderPen As New Pen(_bordercolor)
                e.Graphics.DrawRectangle(borderPen, 0, 0, Width - 1, Height - 1)
            End Using
        End If

    End Sub

    'layout properties of the controls
    Private Sub LayOutControls()
        ' Children start at 1 so the border drawn in Paint stays visible.
        picture.Top = 1
        picture.Height = Height - 2
        picture.Left = 1
        If picture.Image Is Nothing Then
            picture.Width = 0
        Else
            ' For example a 16-pixel image with margin 5 gives 26, so the label starts at 27 and
            ' is Width - 28 wide. The raised image is 2 pixels larger, so the width follows
            ' whichever image is showing when this runs.
            picture.Width = picture.Image.Width + _imagemargin * 2
        End If
        label.Left = picture.Left + picture.Width
        label.Width = Width - (picture.Left + picture.Width) - 1
    End Sub

    'resize event of the control
    Private Sub NewFlatButton_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        LayOutControls()
    End Sub

    Private Sub clickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles label.Click, picture.Click
        ' Lets the form validate before any Click handler runs.
        Me.ParentForm.Validate()
        Debug.WriteLine("Raising Click Event")
        ' Set before raising Click so the SetMouseLeave after it knows a click just happened.
        keepDown = True
        RaiseEvent Click(Me, e)
        SetMouseLeave()
    End Sub

    'enter and space are handled here
    Private Sub NewFlatButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If ShowFocus Then
            Select Case e.KeyChar
                Case " "c, ControlChars.Cr
                    'only if space or enter is pressed
                    SetMouseDown()
                    ' SetMouseDown first so the down colour is showing when SetMouseLeave checks
                    ' it, leaving the focused button with the hover look.
                    clickHandler(Me, Nothing)
            End Select
        End If
    End Sub

    'the shared keypress of the forms should handle this
    Private Sub theForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles theForm.KeyPress
        MsgBox("KeyPRess")

    End Sub


    'set the picture image as raised
    Private Sub SetImageRaised()
        If Not _image Is Nothing Then
            If _imageRaised Is Nothing Then
                ' Built on first use and reused afterwards.
                _imageRaised = GetRaisedImage(_image) 'only obtain the image if we do not have it yet
            End If
        End If
        picture.Image = _imageRaised
    End Sub

    'set the picture image as smooth
    Private Sub SetImageSmooth()
        If Not _image Is Nothing Then
            If _imageSmooth Is Nothing Then
                _imageSmooth = GetSmoothImage(_image) 'only obtain the image if we do not have it yet
            End If
        End If
        picture.Image = _imageSmooth
    End Sub

    'set the picture image as down
    Private Sub SetImageDown()
        If Not _image Is Nothing Then
            If _imageDown Is Nothing Then
                _imageDown = GetDownImage(_image) 'only obtain the image if we do not have it yet
            End If
        End If
        picture.Image = _imageDown
    End Sub

    'returns an image that looks like it was pressed
    'at this time we just return the same image
    Private Function GetDownImage(ByVal image As Image) As Image
        Return _image
    End Function

    'returns an image with grayed out colors which make the image look flat
    Private Function GetSmoothImage(ByVal image As Image) As Image
        ' Works on a copy, so the caller's image is not changed. Only pixels that are exactly
        ' transparent black are left as they are.
        Dim Bm As New Bitmap(image)
        For x As Integer = 0 To Bm.Width - 1
            For y As Integer = 0 To Bm.Height - 1
                Dim pixelColor As Color = Bm.GetPixel(x, y)
                If Not pixelColor.Equals(Color.FromArgb(0, 0, 0, 0)) Then
                    ' Three-argument FromArgb sets alpha to 255, so partly transparent pixels come
                    ' out opaque.
                    Dim newColor As Color = Color.FromArgb(CInt(TransformColor(pixelColor.R)), CInt(TransformColor(pixelColor.G)), CInt(TransformColor(pixelColor.B)))
                    Bm.SetPixel(x, y, newColor)
                End If
            Next
        Next

        Return Bm
    End Function

    'returns an image that looks like it is raised
    Private Function GetRaisedImage(ByVal image As Image) As Image
        'get the bitmap to work on
        Dim Bm As New Bitmap(image)
        'create a new bitmap to work on with 2 pixels wider and higher
        Dim bmDest As New Bitmap(Bm.Width + 2, Bm.Height + 2)
        'raster through the original image
        For x As Integer = 0 To Bm.Width - 1
            For y As Integer = 0 To Bm.Height - 1
                Dim pixelColor As Color = Bm.GetPixel(x, y)
                If pixelColor.Equals(Color.FromArgb(0, 0, 0, 0)) Then
                    'this part of the image is originally transparent should remain tranparent
                    bmDest.SetPixel(x + 2, y + 2, Color.Transparent)
                Else
                    'this part is not transparent let's do something circa 3d
                    bmDest.SetPixel(x + 2, y + 2, Color.Gray)
                End If
            Next
        Next

        Dim g As Graphics
        g = Graphics.FromImage(bmDest)
        ' The original drawn at 0,0 over the gray copy shifted by 2 leaves a gray shadow along the
        ' right and bottom; a 16 by 16 image becomes 18 by 18.
        g.DrawImage(image, 0, 0)

        Return bmDest
    End Function

    'utility function  - used by GetSmoothImage
    Private Function TransformColor(ByVal x As Long) As Long
        ' Int of x + 32 over 64 rounds x to the nearest step of 64, keeping every channel within
        ' 76 to 255 so FromArgb gets a valid value. For example 0 gives 76, 31 gives 107, 32 gives
        ' 89, 100 gives 138 and 255 stays 255.
        Return 76 - (Int(((x) + 32) / 64)) * 19 + x
    End Function

    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean   ' override
        Dim mnemIndex As Integer
        ' Only the first ampersand counts, and one in the last position marks nothing. Letters
        ' match regardless of case.
        mnemIndex = _text.IndexOf("&")
        If mnemIndex > -1 And mnemIndex < _text.Length - 1 Then
            Dim mnemChar As Char = _text.Chars(mnemIndex + 1)
            If Char.ToLower(mnemChar) = Char.ToLower(charCode) AndAlso Me.Enabled AndAlso Me.Visible Then
                Me.PerformClick()
                Return True
            End If
        End If
        Return False
    End Function

End Class
