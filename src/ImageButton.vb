' A custom WinForms button that paints an optional image, a border and its Text, with alignment,
' colour and size chosen through properties. OnPaint draws the fill, image and border into an
' offscreen bitmap owned by the control and copies it to the screen. It then draws the text
' directly on top. Mouse down and up toggle a pressed flag and request a repaint, while the Down
' property keeps the button drawn as pressed until it is cleared.
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.Drawing.Imaging

Public Class ImageButton
    Inherits Control
    Dim image As Image
    ''' <summary>
    ''' True only between OnMouseDown and OnMouseUp; OnPaint reads it to choose the fill, border and
    ''' the 1-pixel press offset.
    ''' </summary>
    Dim bPushed As Boolean = False
    ''' <summary>
    ''' Owned by this control; OnPaint replaces it when the client size changes, and Dispose
    ''' releases it.
    ''' </summary>
    Dim m_bmpOffscreen As Bitmap

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The buffer is released only on an explicit dispose, not from the finalizer path.
        If disposing AndAlso m_bmpOffscreen IsNot Nothing Then m_bmpOffscreen.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Enum Alinhamento
        Centro
        Esquerda
        Direita
    End Enum

    Dim Alinhar As Alinhamento = Alinhamento.Direita
    Dim Cor As Color = MidnightBlue
    Dim Tamanho As Integer = 25
    Dim AlinhaTexto As Alinhamento = Alinhamento.Esquerda
    Dim aShowRect As Boolean = False
    Dim aFlat As Boolean = False
    Dim aDown As Boolean = False

    Public Property Flat() As Boolean
        Get
            Return aFlat
        End Get
        Set(ByVal Value As Boolean)
            aFlat = Value
        End Set
    End Property

    Public Property Down() As Boolean
        Get
            Return aDown
        End Get
        Set(ByVal Value As Boolean)
            aDown = Value
            ' Refresh repaints at once, so the pressed look appears as soon as Down is set; the
            ' other setters leave the change for the next paint.
            Refresh()
        End Set
    End Property

    Public Property ShowRect() As Boolean
        Get
            Return aShowRect
        End Get
        Set(ByVal Value As Boolean)
            aShowRect = Value
        End Set
    End Property

    Public Property TextAlign() As Alinhamento
        Get
            Return AlinhaTexto
        End Get
        Set(ByVal Value As Alinhamento)
            AlinhaTexto = Value
        End Set
    End Property
    Public Property Imagem() As Image
        Get
            Return image
        End Get
        Set(ByVal Value As Image)
            image = Value
        End Set
    End Property

    Public Property AlinharImagem() As Alinhamento
        Get
            Return Alinhar
        End Get
        Set(ByVal Value As Alinhamento)
            Alinhar = Value
        End Set
    End Property
    Public Property FontColor() As Color
        Get
            Return Cor
        End Get
        Set(ByVal Value As Color)
            Cor = Value
        End Set
    End Property
    Public Property FontSize() As Integer
        Get
            Return Tamanho
        End Get
        Set(ByVal Value As Integer)
            Tamanho = Value
        End Set
    End Property

    ''' <summary>
    ''' The image's top-left pixel is taken as its background colour. The image is copied into a
    ''' temporary Bitmap to read that pixel, and the Using block disposes the copy.
    ''' </summary>
    Private Function BackgroundImageColor(ByVal image As Image) As Color
        Using pixelBitmap As New Bitmap(image)
            Return pixelBitmap.GetPixel(0, 0)
        End Using
    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The buffer is created at the client size of the first paint, and again when that size
        ' changes.
        If m_bmpOffscreen Is Nothing OrElse m_bmpOffscreen.Size <> ClientSize Then
            If m_bmpOffscreen IsNot Nothing Then m_bmpOffscreen.Dispose()
            m_bmpOffscreen = New Bitmap(ClientSize.Width, ClientSize.Height)
        End If
        Dim b As Brush
        Dim font As Font
        Dim g As Graphics = Graphics.FromImage(m_bmpOffscreen)
        g.Clear(Me.BackColor)

        ' The fill is the parent's back colour when idle, or when pressed on a flat button; it is
        ' LightGray when pressed on a non-flat button or whenever Down is set.
        If Not bPushed And Not aDown Then 'se o botao nao esta sendo pressionado
            b = New SolidBrush(Parent.BackColor)
        ElseIf Not aFlat Or aDown Then 'se nao eh flat ou esta abaixado
            b = New SolidBrush(LightGray)
        Else
            b = New SolidBrush(Parent.BackColor) 'se está sendo pressionado e eh flat
        End If

        g.FillRectangle(b, ClientRectangle) 'preenchimento da img
        b.Dispose()
        Dim xPos As Integer = 0
        If image IsNot Nothing Then 'para botoes com img
            ' With Width 100 and a 16-pixel image, Direita gives 100-16-3=81, Centro gives
            ' CInt(50-8)=42 and Esquerda gives 3.
            If Alinhar = Alinhamento.Direita Then
                xPos = Width - image.Width - 3
            ElseIf Alinhar = Alinhamento.Centro Then
                xPos = CInt(Width / 2 - image.Width / 2)
            Else
                xPos = 3
            End If
            Dim yPos = CInt((Height - image.Height) / 2)
            Dim ImageRect As Rectangle
            ' Only a mouse press shifts the image by one pixel; Down alone does not.
            If Not bPushed Then
                ImageRect = New Rectangle(xPos, yPos, image.Width, image.Height)
            Else
                ImageRect = New Rectangle(xPos + 1, yPos + 1, image.Width, image.Height)
            End If
            Dim m As New ImageAttributes()
            Dim chave As Color = BackgroundImageColor(image)
            ' With equal low and high keys, only pixels of exactly that colour become transparent.
            m.SetColorKey(chave, chave)
            g.DrawImage(image, ImageRect, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, m)
            m.Dispose()
        End If
        Dim rect As Rectangle = ClientRectangle
        ' DrawRectangle covers Width+1 by Height+1 pixels, so shrinking by one keeps the right and
        ' bottom edges visible.
        rect.Width = rect.Width - 1
        rect.Height = rect.Height - 1
        ' And binds tighter than Or, so this reads (pushed and not flat) or Down.
        If bPushed And Not aFlat Or aDown Then
            g.DrawRectangle(Pens.Black, rect) 'desenha a borda
        ElseIf aShowRect Then
            g.DrawRectangle(Pens.SteelBlue, rect)
        End If
        g.Dispose()

        ' Text is drawn after the buffer copy, straight on the screen graphics, so it lies above
        ' the image and border.
        e.Graphics.DrawImage(m_bmpOffscreen, 0, 0)
        b = New SolidBrush(Cor)
        font = New Font(FontFamily.GenericSansSerif, Tamanho, FontStyle.Bold)
        Dim strSize As SizeF = e.Graphics.MeasureString(Text, font)
        Dim rectText As RectangleF
        If AlinhaTexto = Alinhamento.Esquerda Then
            rectText = New RectangleF(3, Height / 2 - strSize.Height / 2, strSize.Width, strSize.Height)
            If Alinhar = Alinhamento.Esquerda And image IsNot Nothing Then
                ' The text starts 5 pixels past the image, e.g. 3+16+5=24 for a 16-pixel left
                ' image.
                rectText.X = xPos + image.Width + 5
            End If
        ElseIf AlinhaTexto = Alinhamento.Centro Then
            rectText = New RectangleF(Width / 2 - strSize.Width / 2, Height / 2 - strSize.Height / 2, strSize.Width, strSize.Height)
            If Alinhar = Alinhamento.Esquerda And image IsNot Nothing Then
                rectText.X = rectText.X + xPos + image.Width
            ElseIf Alinhar = Alinhamento.Direita And image IsNot Nothing Then
                rectText.X = rectText.X - image.Width - 5
            End If
        Else
            rectText = New RectangleF(Width - strSize.Width - 3, Height / 2 - strSize.Height / 2, strSize.Width, strSize.Height)
            If Alinhar = Alinhamento.Direita And image IsNot Nothing Then
                ' With a right-aligned image, the text's right edge sits 5 pixels plus the image
                ' width in from the control edge.
                rectText.X = Width - strSize.Width - 5 - image.Width
            End If
        End If
        If bPushed Or aDown Then
            rectText.X = rectText.X + 1
            rectText.Y = rectText.Y + 1
        End If

        e.Graphics.DrawString(Text, font, b, rectText)
        b.Dispose()
        font.Dispose()
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' OnPaint covers the whole client area from the buffer, so skipping the default erase avoids
    ''' painting the area twice.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'lets do nothing here
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        bPushed = True
        ' Invalidate queues a repaint rather than painting at once.
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        bPushed = False
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

End Class
