Imports System.Drawing.Drawing2D

''' <summary>
''' A panel drawn as a rounded box: drop shadow, gradient background, a caption bar along the top
''' edge and a border. Every property repaints the control when it is set.
''' </summary>
Friend Class RoundedGroupBox
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' OnPaint maps each non-None value to the LinearGradientMode of the same name, and any value
    ''' it does not match is painted as Vertical; None fills the box with BackgroundColor alone.
    ''' </summary>
    Friend Enum GroupBoxGradientMode
        None
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
    End Enum

    ''' <summary>
    ''' OnPaint maps Left to StringAlignment.Near and Right to Far; Center and any other value
    ''' center the caption.
    ''' </summary>
    Friend Enum CaptionAlignmentEnum
        Left
        Center
        Right
    End Enum

    ' Flags: each bit rounds one corner.
    <Flags()>
    Friend Enum GroupBoxCorners
        None = 0
        TopLeft = 1
        TopRight = 2
        BottomLeft = 4
        BottomRight = 8
        ''' <summary>
        ''' All is 15, the four bits together; GetRoundedPath tests each bit on its own, so any mix
        ''' of corners works.
        ''' </summary>
        All = TopLeft Or TopRight Or BottomLeft Or BottomRight
    End Enum

    ''' <summary>
    ''' Both background colors start as White, so the default vertical gradient paints a plain white
    ''' box until BackgroundColorGradient is set.
    ''' </summary>
    Private mvarBackgroundColor As Color = Color.White
    Private mvarBackgroundColorGradient As Color = Color.White
    Private mvarBackgroundGradientMode As GroupBoxGradientMode = GroupBoxGradientMode.Vertical
    Private mvarBorderColor As Color = Color.Gray
    ''' <summary>
    ''' The default width of 1 gives OnPaint a half-pixel inset, so the pen stays inside the client
    ''' area.
    ''' </summary>
    Private mvarBorderWidth As Single = 1.0!
    Private mvarCaption As String = ""
    Private mvarCaptionAlignment As CaptionAlignmentEnum = CaptionAlignmentEnum.Center
    Private mvarCaptionBackColor As Color = Color.LightGray
    Private mvarCaptionHeight As Integer = 16
    Private mvarCaptionVisible As Boolean = True
    ''' <summary>
    ''' Radius in pixels; GetRoundedPath caps the corner diameter at the box's smaller side.
    ''' </summary>
    Private mvarCornerRadius As Integer = 5
    Private mvarCorners As GroupBoxCorners = GroupBoxCorners.All
    ''' <summary>
    ''' A negative thickness is painted as 0, and the value counts only while DropShadowVisible is
    ''' True.
    ''' </summary>
    Private mvarDropShadowThickness As Integer = 1
    Private mvarDropShadowVisible As Boolean = True

    Public Sub New()
        MyBase.New()
        ' UserPaint with AllPaintingInWmPaint leaves all drawing to OnPaint, and double buffering
        ' stops flicker. ResizeRedraw repaints the whole control on a resize, so the rounded
        ' outline is rebuilt for the new size. SupportsTransparentBackColor must be set before the
        ' next line, because WinForms refuses a transparent BackColor without it.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        ' The area outside the rounded corners shows the parent.
        BackColor = Color.Transparent
    End Sub

    Public Property BackgroundColor As Color
        Get
            Return mvarBackgroundColor
        End Get
        Set(value As Color)
            mvarBackgroundColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' End color of the gradient; it is ignored while BackgroundGradientMode is None.
    ''' </summary>
    Public Property BackgroundColorGradient As Color
        Get
            Return mvarBackgroundColorGradient
        End Get
        Set(value As Color)
            mvarBackgroundColorGradient = value
            Invalidate()
        End Set
    End Property

    Public Property BackgroundGradientMode As GroupBoxGradientMode
        Get
            Return mvarBackgroundGradientMode
        End Get
        Set(value As GroupBoxGradientMode)
            mvarBackgroundGradientMode = value
            Invalidate()
        End Set
    End Property

    Public Property BorderColor As Color
        Get
            Return mvarBorderColor
        End Get
        Set(value As Color)
            mvarBorderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A width of 0 or less draws neither the border nor the caption divider, but the value still
    ''' shrinks the box in OnPaint.
    ''' </summary>
    Public Property BorderWidth As Single
        Get
            Return mvarBorderWidth
        End Get
        Set(value As Single)
            mvarBorderWidth = value
            Invalidate()
        End Set
    End Property

    Public Property Caption As String
        Get
            Return mvarCaption
        End Get
        Set(value As String)
            mvarCaption = value
            Invalidate()
        End Set
    End Property

    Public Property CaptionAlignment As CaptionAlignmentEnum
        Get
            Return mvarCaptionAlignment
        End Get
        Set(value As CaptionAlignmentEnum)
            mvarCaptionAlignment = value
            Invalidate()
        End Set
    End Property

    Public Property CaptionBackColor As Color
        Get
            Return mvarCaptionBackColor
        End Get
        Set(value As Color)
            mvarCaptionBackColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A height of 0 or less hides the caption bar just as CaptionVisible False does.
    ''' </summary>
    Public Property CaptionHeight As Integer
        Get
            Return mvarCaptionHeight
        End Get
        Set(value As Integer)
            mvarCaptionHeight = value
            Invalidate()
        End Set
    End Property

    Public Property CaptionVisible As Boolean
        Get
            Return mvarCaptionVisible
        End Get
        Set(value As Boolean)
            mvarCaptionVisible = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A radius of 0 or less gives a plain rectangle, because GetRoundedPath then sees a diameter
    ''' of 0 or less.
    ''' </summary>
    Public Property CornerRadius As Integer
        Get
            Return mvarCornerRadius
        End Get
        Set(value As Integer)
            mvarCornerRadius = value
            Invalidate()
        End Set
    End Property

    Public Property Corners As GroupBoxCorners
        Get
            Return mvarCorners
        End Get
        Set(value As GroupBoxCorners)
            mvarCorners = value
            Invalidate()
        End Set
    End Property

    Public Property DropShadowThickness As Integer
        Get
            Return mvarDropShadowThickness
        End Get
        Set(value As Integer)
            mvarDropShadowThickness = value
            Invalidate()
        End Set
    End Property

    Public Property DropShadowVisible As Boolean
        Get
            Return mvarDropShadowVisible
        End Get
        Set(value As Boolean)
            mvarDropShadowVisible = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Outline of a rectangle whose corners named in Corners are rounded with CornerRadius; the
    ''' other corners stay square.
    ''' </summary>
    Private Function GetRoundedPath(ByVal rect As RectangleF) As GraphicsPath
        Dim path As New GraphicsPath()
        ' Example: radius 5 on a 100 x 40 box gives d = 10. A box only 6 high gives d = 6, so the
        ' arcs on one side meet and that side becomes a half circle.
        Dim d As Single = Math.Min(mvarCornerRadius * 2, Math.Min(rect.Width, rect.Height))
        If d <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If
        If (mvarCorners And GroupBoxCorners.TopLeft) <> 0 Then
            ' GDI+ angles run clockwise from the x axis, so 180 to 270 traces the top-left corner
            ' from the left edge up to the top edge. The path joins each figure to the next with a
            ' straight line, which draws the straight edges.
            path.AddArc(rect.X, rect.Y, d, d, 180, 90)
        Else
            ' A zero-length line puts the square corner's point into the path, so the joining
            ' lines meet at the exact corner.
            path.AddLine(rect.X, rect.Y, rect.X, rect.Y)
        End If
        If (mvarCorners And GroupBoxCorners.TopRight) <> 0 Then
            path.AddArc(rect.Right - d, rect.Y, d, d, 270, 90)
        Else
            path.AddLine(rect.Right, rect.Y, rect.Right, rect.Y)
        End If
        If (mvarCorners And GroupBoxCorners.BottomRight) <> 0 Then
            path.AddArc(rect.Right - d, rect.Bottom - d, d, d, 0, 90)
        Else
            path.AddLine(rect.Right, rect.Bottom, rect.Right, rect.Bottom)
        End If
        If (mvarCorners And GroupBoxCorners.BottomLeft) <> 0 Then
            path.AddArc(rect.X, rect.Bottom - d, d, d, 90, 90)
        Else
            path.AddLine(rect.X, rect.Bottom, rect.X, rect.Bottom)
        End If
        ' Closing the figure adds the left edge from the last point back to the start.
        path.CloseFigure()
        Return path
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The base call raises the Paint event first, so the box is drawn over anything the Paint
        ' handlers draw.
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' The shadow takes DropShadowThickness pixels on the right and bottom; half the border
        ' width is kept inside so the pen is not clipped.
        Dim intShadow As Integer = If(mvarDropShadowVisible, Math.Max(mvarDropShadowThickness, 0), 0)
        Dim sngInset As Single = mvarBorderWidth / 2
        ' Example: ClientSize 200 x 100 with shadow 1 and border 1 gives a box at 0.5 that is 197
        ' x 97. Its right edge at 197.5 becomes 198.5 with the shadow offset, which still fits
        ' inside the 200-pixel width.
        Dim rectBox As New RectangleF(sngInset, sngInset,
                                      ClientSize.Width - intShadow - mvarBorderWidth - 1,
                                      ClientSize.Height - intShadow - mvarBorderWidth - 1)
        ' A control too small for the shadow and border draws nothing more, which also keeps
        ' LinearGradientBrush from getting an empty rectangle.
        If rectBox.Width <= 0 OrElse rectBox.Height <= 0 Then Exit Sub

        'Drop shadow
        If intShadow > 0 Then
            Dim rectShadow As RectangleF = rectBox
            ' The shadow has the same outline moved down and to the right and is painted first.
            ' The box then covers all of it except a sliver along the right and bottom edges,
            ' where the semi-transparent black shows.
            rectShadow.Offset(intShadow, intShadow)
            Using pathShadow As GraphicsPath = GetRoundedPath(rectShadow), brushShadow As New SolidBrush(Color.FromArgb(80, Color.Black))
                g.FillPath(brushShadow, pathShadow)
            End Using
        End If

        Using pathBox As GraphicsPath = GetRoundedPath(rectBox)
            'Background
            If mvarBackgroundGradientMode = GroupBoxGradientMode.None Then
                Using brushBack As New SolidBrush(mvarBackgroundColor)
                    g.FillPath(brushBack, pathBox)
                End Using
            Else
                Dim mode As LinearGradientMode
                Select Case mvarBackgroundGradientMode
                    Case GroupBoxGradientMode.Horizontal
                        mode = LinearGradientMode.Horizontal
                    Case GroupBoxGradientMode.ForwardDiagonal
                        mode = LinearGradientMode.ForwardDiagonal
                    Case GroupBoxGradientMode.BackwardDiagonal
                        mode = LinearGradientMode.BackwardDiagonal
                    Case Else
                        mode = LinearGradientMode.Vertical
                End Select
                ' The gradient spans the box's bounding rectangle, not the path, so its colors
                ' reach exactly from one edge of the box to the other.
                Using brushBack As New LinearGradientBrush(rectBox, mvarBackgroundColor, mvarBackgroundColorGradient, mode)
                    g.FillPath(brushBack, pathBox)
                End Using
            End If

            'Caption bar, clipped to the rounded outline so its top corners follow the box
            If mvarCaptionVisible AndAlso mvarCaptionHeight > 0 Then
                Dim rectCaption As New RectangleF(rectBox.X, rectBox.Y, rectBox.Width, Math.Min(mvarCaptionHeight, rectBox.Height))
                ' The clip is restored after the fill. Otherwise the outer half of the border pen
                ' drawn later would be cut away by the rounded outline.
                Dim oldClip As Region = g.Clip
                g.SetClip(pathBox, CombineMode.Intersect)
                Using brushCaption As New SolidBrush(mvarCaptionBackColor)
                    g.FillRectangle(brushCaption, rectCaption)
                End Using
                g.Clip = oldClip
                Using sf As New StringFormat(), brushText As New SolidBrush(ForeColor)
                    Select Case mvarCaptionAlignment
                        Case CaptionAlignmentEnum.Left
                            sf.Alignment = StringAlignment.Near
                        Case CaptionAlignmentEnum.Right
                            sf.Alignment = StringAlignment.Far
                        Case Else
                            sf.Alignment = StringAlignment.Center
                    End Select
                    sf.LineAlignment = StringAlignment.Center
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    sf.FormatFlags = StringFormatFlags.NoWrap
                    ' Example: with radius 5 the text rectangle loses 5 pixels on each side, so
                    ' the text stays clear of the rounded corners. The minimum of 2 keeps a margin
                    ' even on square boxes.
                    rectCaption.Inflate(-Math.Max(mvarCornerRadius, 2), 0)
                    g.DrawString(mvarCaption, Font, brushText, rectCaption, sf)
                End Using
                If mvarBorderWidth > 0 Then
                    Using penLine As New Pen(mvarBorderColor, mvarBorderWidth)
                        ' The divider sits at CaptionHeight below the top of the box and is drawn
                        ' before the border, so the border covers its ends.
                        g.DrawLine(penLine, rectBox.X, rectBox.Y + mvarCaptionHeight, rectBox.Right, rectBox.Y + mvarCaptionHeight)
                    End Using
                End If
            End If

            'Border
            If mvarBorderWidth > 0 Then
                Using penBorder As New Pen(mvarBorderColor, mvarBorderWidth)
                    ' The border is drawn last so that it lies over both the background and the
                    ' caption bar.
                    g.DrawPath(penBorder, pathBox)
                End Using
            End If
        End Using
    End Sub

End Class
