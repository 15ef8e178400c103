''' <summary>
''' A card is a PictureBox whose Image is rebuilt by DrawBox; cards sort by ZOrder.
''' </summary>
Public Class Card
    Inherits PictureBox
    Implements IComparable
    Private app As MyApp
    ''' <summary>
    ''' Read only inside DrawBox, so a change shows after the next redraw.
    ''' </summary>
    Public Selected As Boolean

    Public ReadOnly Property BigWidth() As Integer
        Get
            Return 81
        End Get
    End Property
    Public ReadOnly Property BigHeight() As Integer
        Get
            Return 131
        End Get
    End Property
    Public ReadOnly Property DefaultWidth() As Integer
        Get
            Return 65
        End Get
    End Property
    Public ReadOnly Property DefaultHeight() As Integer
        Get
            Return 105
        End Get
    End Property

    Private rctBody As Rectangle
    Private rctTitle As Rectangle
    Private szBody As Size
    Private szTitle As Size
    Private brBody As Brush
    Private brTitle As Brush
    Private ptBody As Point                     ' x,y for the body
    Private ptTitle As Point                ' x,y for the title
    Private fTitle As Font
    Private pn As Brush
    Private m_imgLst As ImageList
    Public ReadOnly Property TitleBox() As Rectangle
        Get
            Return rctTitle
        End Get
    End Property
    Public ReadOnly Property BodyBox() As Rectangle
        Get
            Return rctBody
        End Get
    End Property
    Public Function ClosestValidXY() As ValidXY
        Return app.ValidXYs.ClosestValidXY(Me.X, Me.Y)
    End Function
    Dim miCdNr As Integer               ' Card number assigned
    Dim InitBack As Brush               ' Background brush
    Property CardNumber() As Integer
        Get
            CardNumber = miCdNr
        End Get
        Set(ByVal value As Integer)
            miCdNr = value
        End Set
    End Property
    Public Sub New(ByVal CdSize As Consts.CardSize)
        If CdSize = Consts.CardSize.Default Then
            Height = DefaultHeight
            Width = DefaultWidth
        Else
            Height = BigHeight
            Width = BigWidth
        End If
    End Sub

    Public Sub New(ByVal objApp As MyApp, _
            ByVal sType As String, _
            ByVal CdNr As Integer, _
            ByVal x As Integer, _
            ByVal y As Integer, _
            ByVal sBody As String, _
            ByVal sColor As String, _
            ByVal brBkGrnd As System.Drawing.Drawing2D.HatchBrush, _
            Optional ByVal BodyBrush As Brush = Nothing, _
            Optional ByVal pn As Brush = Nothing, _
            Optional ByVal CdSize As Consts.CardSize = Consts.CardSize.Default)

        ' app must be set before SetCardSize, which reads its image lists, and Type before
        ' BodyText, whose setter calls NumberName.
        app = objApp
        Type = sType
        Color = sColor
        InitBack = brBkGrnd
        CardNumber = CdNr
        ' Size is set before DrawBox, which makes its bitmap Width by Height.
        SetCardSize(CdSize)
        brBody = brBkGrnd
        brTitle = Brushes.Aquamarine
        Me.X = x
        Me.Y = y
        BodyText = sBody
        ' The parameter shadows the field, so the text brush defaults to black before it is stored
        ' in Me.pn.
        If pn Is Nothing Then
            pn = Brushes.Black
        End If
        Me.pn = pn
        DrawBox()
        Me.Visible = True
    End Sub
    Public Sub SetCardSize(ByVal CdSize As Consts.CardSize)
        '
        ' Set the size of this card, and some other adjacent
        ' dimensions based upon whether it's a default size, or
        ' the larger size.
        If CdSize = Consts.CardSize.Default Then
            fTitle = New Font("Arial", 18)
            szBody.Width = DefaultWidth
            szBody.Height = DefaultHeight
            m_imgLst = app.ImageList1
        Else
            fTitle = New Font("Arial", 22)
            szBody.Width = BigWidth
            szBody.Height = BigHeight
            m_imgLst = app.ImageList2
        End If
        ' Control size and body rectangle both follow the chosen size, e.g. 81 by 131 for the big
        ' card.
        Me.Size = szBody
        rctBody.Size = szBody
    End Sub
    ''' <summary>
    ''' Sorting puts the lowest ZOrder first. A non-Card argument throws InvalidCastException, and
    ''' Nothing throws NullReferenceException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
            Implements IComparable.CompareTo
        ' Compare to another card.
        Dim card2 As Card = CType(obj, Card)

        ' Compare them.
        If ZOrder < card2.ZOrder Then
            Return -1
        ElseIf ZOrder > card2.ZOrder Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Private mbFaceUp As Boolean                 ' Whether this card is face up
    Property FaceUp() As Boolean
        Get
            FaceUp = mbFaceUp
        End Get
        Set(ByVal value As Boolean)
            mbFaceUp = value
            ' Face up paints white; face down returns to the constructor's hatch brush and leaves
            ' brTitle as it was. Either way the card redraws at once.
            If value = True Then
                brBody = Brushes.White
                brTitle = Brushes.White
            Else
                brBody = InitBack
            End If
            DrawBox()
        End Set
    End Property

    ''' <summary>
    ''' A Double lets a card sit between two others, e.g. 1.5 between 1 and 2.
    ''' </summary>
    Private mdblZOrder As Double                ' Arrange by Z order for DropZones
    Public Property ZOrder() As Double
        Get
            ZOrder = mdblZOrder
        End Get
        Set(ByVal value As Double)
            mdblZOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Setting X or Y also moves the control, so ptBody and Location agree while the card is moved
    ''' through these properties.
    ''' </summary>
    Public Shadows Property X() As Integer        ' Return my location, not the PictureBox control's
        Get
            X = ptBody.X
        End Get
        Set(ByVal value As Integer)
            ptBody.X = value
            Location = ptBody
        End Set
    End Property
    Public Shadows Property Y() As Integer
        Get
            Y = ptBody.Y
        End Get
        Set(ByVal value As Integer)
            ptBody.Y = value
            Location = ptBody
        End Set
    End Property
    Private mbInvert As Boolean
    Property zInvert() As Boolean
        Get
            zInvert = mbInvert
        End Get
        Set(ByVal value As Boolean)
            mbInvert = value
        End Set
    End Property

    ''' <summary>
    ''' Each call builds a new bitmap. Face-down cards show only the background; face-up tens and
    ''' jokers take an image-list picture; other face-up types print Type centered.
    ''' </summary>
    Sub DrawBox()
        ' Create a bitmap (non-shared) so that it can be flipped
        Dim local_bm As New Bitmap(Width, Height)
        Dim gr As Graphics = Graphics.FromImage(local_bm)
        Dim sf As New StringFormat

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' --------------------------------------------------------------------
        ' Draw the body box and text.
        ' --------------------------------------------------------------------
        rctBody.Location = ptBody

        ' Draw the body rectangle.
        gr.DrawRectangle(Pens.Black, Me.ClientRectangle)

        gr.FillRectangle(brBody, Me.ClientRectangle)
        ' The selection outline is drawn over the fill, along the edges of the card's own bitmap.
        If Selected Then
            gr.DrawRectangle(Pens.Black, _
                0, 0, rctBody.Width - 1, rctBody.Height - 1)
        End If

        ' Text drawn later still appears, since gr keeps drawing into the bitmap now held in
        ' Image. The image replaced is the card's own (image lists hand out copies), so it is
        ' released.
        Dim oldImage As Image = Me.Image
        Me.Image = local_bm
        If oldImage IsNot Nothing Then oldImage.Dispose()

        If FaceUp Then
        Else
            GoTo EndOfShow
        End If

        ' Print the title 
        Static bSkipTitle As Boolean
        If Not bSkipTitle Then
            Dim rctTitle As Rectangle
            Dim tempFont As Font
            rctTitle = Me.ClientRectangle
            ' New code to show better looking cards - START
            If Type = "X" Then                      ' Tens
                ' Both image lists need at least eight images: tens use 1 to 3 by color or 0
                ' otherwise, jokers 4 to 6 or 7.
                Select Case Color
                    Case "Red" : Me.Image = m_imgLst.Images(1)
                    Case "Green" : Me.Image = m_imgLst.Images(2)
                    Case "Blue" : Me.Image = m_imgLst.Images(3)
                    Case Else : Me.Image = m_imgLst.Images(0)
                End Select
            ElseIf Type = "J" Then                  ' Jokers
                Select Case Color
                    Case "Red" : Me.Image = m_imgLst.Images(4)
                    Case "Green" : Me.Image = m_imgLst.Images(5)
                    Case "Blue" : Me.Image = m_imgLst.Images(6)
                    Case Else : Me.Image = m_imgLst.Images(7)
                End Select
            Else
            ' New code to show better looking cards - FINISH

                rctTitle = New Rectangle(rctTitle.X, _
                Me.ClientRectangle.Y, _
                Me.ClientRectangle.Width, _
                Me.ClientRectangle.Height)
                If Type = "Discard" Then
                    ' Only a width of exactly 65 counts as the default size and gets the 10.5
                    ' point font.
                    If Me.Width = DefaultWidth Then
                        tempFont = New Font("Arial", 10.5)
                    Else
                        tempFont = New Font("Arial", 13)
                    End If
                    gr.DrawString(Type, tempFont, pn, rctTitle, sf)
                Else
                    gr.DrawString(Type, fTitle, pn, rctTitle, sf)
                End If
            End If
        End If

EndOfShow:
        gr.Dispose()
        If Me.Image IsNot local_bm Then local_bm.Dispose()
    End Sub

    ''' <summary>
    ''' With flip_x, x 10 and text width 40, it draws at -50 in scaled space, which lands on 10 to
    ''' 50 on screen. Any existing transform is reset, then restored.
    ''' </summary>
    Private Sub DrawFlippedText( _
    ByVal gr As Graphics, _
    ByVal the_font As Font, _
    ByVal the_brush As Brush, _
    ByVal x As Integer, _
    ByVal y As Integer, _
    ByVal txt As String, _
    ByVal flip_x As Boolean, _
    ByVal flip_y As Boolean)

        Dim state As System.Drawing.Drawing2D.GraphicsState
        state = gr.Save()

        Dim x_scale As Integer = IIf(flip_x, -1, 1)
        Dim y_scale As Integer = IIf(flip_y, -1, 1)
        Dim sz As SizeF

        ' Reset the transformation so we don't accumulate
        ' transformations with each Paint event.
        gr.ResetTransform()

        ' Scale appropriately.
        gr.ScaleTransform(x_scale, y_scale)

        ' Measure the text's bounding box.
        sz = gr.MeasureString(txt, the_font)

        ' Translate back so we can draw the string at the origin
        ' and still have the text appear in the proper place.
        If flip_x Then x = -x - sz.Width
        If flip_y Then y = -y - sz.Height

        ' Draw the string.
        gr.DrawString(txt, the_font, the_brush, x, y)

        ' Restore the Graphics object's state to avoid
        ' doing the next Paint event with a flipped coordinate
        ' system.
        gr.Restore(state)
    End Sub
    Public Property Type() As String
        ' Card Type
        Get
            Type = msType
        End Get
        Set(ByVal Value As String)
            msType = Value
        End Set
    End Property
    Public Property BodyText() As String
        ' Body text
        Get
            BodyText = msBody
        End Get
        Set(ByVal Value As String)
            ' Text over 30 characters becomes 30-character lines, each ending in vbLf; 65
            ' characters give 30, 30 and 5. The getter returns the NumberName line too, so
            ' assigning it back adds a second one.
            Dim sBod As String = ""
            Dim iLen As Integer = Len(Value)
            If iLen > 30 Then
                Do While Value <> ""
                    sBod += Microsoft.VisualBasic.Left(Value, 30) + vbLf
                    Value = Mid(Value, 31)
                Loop
            Else
                sBod = Value
            End If
            sBod = NumberName() + vbLf + sBod
            msBody = sBod
        End Set
    End Property
    ''' <summary>
    ''' Non-numeric types and 0 return Type itself; 1 to 9 become words; any other number, such as
    ''' 10 or -1, gives "Ten".
    ''' </summary>
    Friend Function NumberName() As String
        Dim num As Integer = 0
        If IsNumeric(Type) Then
            num = Type
        End If
        Select Case num
            Case 0 : NumberName = Type
            Case 1 : NumberName = "One"
            Case 2 : NumberName = "Two"
            Case 3 : NumberName = "Three"
            Case 4 : NumberName = "Four"
            Case 5 : NumberName = "Five"
            Case 6 : NumberName = "Six"
            Case 7 : NumberName = "Seven"
            Case 8 : NumberName = "Eight"
            Case 9 : NumberName = "Nine"
            Case Else : NumberName = "Ten"
        End Select

    End Function
    Private msType As String            ' 1 thru 10, or T=Tens, J=Jokers, D=Discard       
    Private msBody As String            ' text to print on this card
    Public Color As String              ' Color for tens or Jokers.
End Class
''' <summary>
''' Pairs a card number with the name of a ValidXY.
''' </summary>
Public Class CardPlacement
    Public CardNumber As Integer
    Public ValidXYName As String
End Class
