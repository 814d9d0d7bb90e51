' Two Windows Forms button subclasses that show one image at rest and swap to other images as the
' mouse hovers over and presses them. NormalImage holds the resting image and also copies it into
' the base Image property. While AutoSizeToImage is on, setting NormalImage resizes the button to
' that image's pixel size. MouseDown and MouseHover show the optional press and hover images with
' a hand cursor, and MouseLeave and MouseUp put NormalImage and the default cursor back. The
' second class repeats this logic and differs only in its constructor, which also makes the
' flat-style background colors transparent.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic

Public Class UniversePictureButton
    Inherits Button

    ''' <summary>
    ''' All three fields are Image; the press and hover images stay Nothing unless set, and then
    ''' those events leave the current image in place.
    ''' </summary>
    Private m_imlMouseDown, m_imlMouseHover, m_imlNormal As Image
    Private m_blnAutoSizeToImage As Boolean = True

    <System.ComponentModel.Description("Determines if the button will size to the image")> _
    Public Property AutoSizeToImage() As Boolean
        Get
            Return m_blnAutoSizeToImage
        End Get
        Set(ByVal Value As Boolean)
            m_blnAutoSizeToImage = Value
            ' Turning the flag off never shrinks or restores the button; it keeps whatever size it
            ' last had.
            If Value = True And Not Me.NormalImage Is Nothing Then
                AutoSizeButtonToImage(Me.NormalImage)
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Image displayed")> _
    Public Overloads Property NormalImage() As Image
        Get
            Return m_imlNormal
        End Get
        Set(ByVal Value As Image)
            m_imlNormal = Value
            ' Writing the base Image property makes the new resting image appear at once, not only
            ' after the next MouseLeave or MouseUp.
            Me.Image = Value
            ' Passing Nothing clears the picture but keeps the old size, because
            ' AutoSizeButtonToImage ignores a null image.
            If Me.AutoSizeToImage Then AutoSizeButtonToImage(Value)
        End Set
    End Property

    Private Sub AutoSizeButtonToImage(ByVal img As Image)
        If Not img Is Nothing Then
            ' The size is taken straight from the image, so a 48x32 image gives a 48-wide, 32-tall
            ' button with no room added for a border.
            Me.Width = img.Width
            Me.Height = img.Height
        End If
    End Sub

    <System.ComponentModel.Description("Image displayed when mouse is depressed")> _
    Public Property MouseDownImage() As Image
        Get
            Return m_imlMouseDown
        End Get
        Set(ByVal Value As Image)
            m_imlMouseDown = Value
        End Set
    End Property

    <System.ComponentModel.Description("Image displayed when mouse is hovering over box")> _
    Public Property MouseHoverImage() As Image
        Get
            Return m_imlMouseHover
        End Get
        Set(ByVal Value As Image)
            m_imlMouseHover = Value
        End Set
    End Property

    Private Sub UniverseButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Me.Cursor = Cursors.Hand
        ' Without a press image, whatever is showing, possibly the hover image, stays until
        ' MouseUp.
        If Not Me.MouseDownImage Is Nothing Then Me.Image = Me.MouseDownImage
        ' DoEvents processes pending window messages, so the repaint for the new image and cursor
        ' happens before this handler returns.
        Application.DoEvents()
    End Sub

    Private Sub UniverseButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        ' MouseHover fires only after the pointer rests on the control, so the hover image appears
        ' after a short delay rather than on entry.
        If Not Me.MouseHoverImage Is Nothing Then Me.Image = Me.MouseHoverImage
        Me.Cursor = Cursors.Hand
        Application.DoEvents()
    End Sub

    Private Sub UniverseButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' NormalImage is assigned even when it is Nothing, which leaves the button with no image.
        Me.Image = Me.NormalImage
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub UniverseButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' The hover image is not reapplied here, so after a click the resting image shows even
        ' while the pointer is still over the button.
        Me.Image = Me.NormalImage
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Public Sub New()
        MyBase.New()
        With Me
            ' A zero-width flat border lets the image fill the button face when its size matches
            ' the image.
            .FlatAppearance.BorderSize = 0
            .FlatStyle = FlatStyle.Flat
            .UseVisualStyleBackColor = False
        End With
    End Sub
End Class

''' <summary>
''' Same image-swapping behavior as UniversePictureButton, with a different constructor.
''' </summary>
Public Class UniversePictureButton3
    Inherits Button

    Private m_imlMouseDown, m_imlMouseHover, m_imlNormal As Image
    Private m_blnAutoSizeToImage As Boolean = True

    <System.ComponentModel.Description("Determines if the button will size to the image")> _
    Public Property AutoSizeToImage() As Boolean
        Get
            Return m_blnAutoSizeToImage
        End Get
        Set(ByVal Value As Boolean)
            m_blnAutoSizeToImage = Value
            If Value = True And Not Me.NormalImage Is Nothing Then
                AutoSizeButtonToImage(Me.NormalImage)
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Image displayed")> _
    Public Overloads Property NormalImage() As Image
        Get
            Return m_imlNormal
        End Get
        Set(ByVal Value As Image)
            m_imlNormal = Value
            Me.Image = Value
            If Me.AutoSizeToImage Then AutoSizeButtonToImage(Value)
        End Set
    End Property

    Private Sub AutoSizeButtonToImage(ByVal img As Image)
        If Not img Is Nothing Then
            Me.Width = img.Width
            Me.Height = img.Height
        End If
    End Sub

    <System.ComponentModel.Description("Image displayed when mouse is depressed")> _
    Public Property MouseDownImage() As Image
        Get
            Return m_imlMouseDown
        End Get
        Set(ByVal Value As Image)
            m_imlMouseDown = Value
        End Set
    End Property

    <System.ComponentModel.Description("Image displayed when mouse is hovering over box")> _
    Public Property MouseHoverImage() As Image
        Get
            Return m_imlMouseHover
        End Get
        Set(ByVal Value As Image)
            m_imlMouseHover = Value
        End Set
    End Property

    Private Sub UniverseButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Me.Cursor = Cursors.Hand
        If Not Me.MouseDownImage Is Nothing Then Me.Image = Me.MouseDownImage
        Application.DoEvents()
    End Sub

    Private Sub UniverseButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        If Not Me.MouseHoverImage Is Nothing Then Me.Image = Me.MouseHoverImage
        Me.Cursor = Cursors.Hand
        Application.DoEvents()
    End Sub

    Private Sub UniverseButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Me.Image = Me.NormalImage
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub UniverseButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Me.Image = Me.NormalImage
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Public Sub New()
        MyBase.New()
        With Me
            .FlatAppearance.BorderSize = 0
            .FlatStyle = FlatStyle.Flat
            .TabStop = True
            ' Transparent back colors for the normal, pressed, hovered and checked states stop the
            ' flat style from painting a highlight behind the image, so the image swap is the only
            ' visual feedback.
            .BackColor = Color.Transparent
            .FlatAppearance.BorderColor = Color.White
            .FlatAppearance.MouseDownBackColor = Color.Transparent
            .FlatAppearance.MouseOverBackColor = Color.Transparent
            .FlatAppearance.CheckedBackColor = Color.Transparent
        End With
    End Sub


End Class
