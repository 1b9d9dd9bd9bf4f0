''' <summary>
''' Wraps an off-screen bitmap and its Graphics so a caller can draw a full frame and copy it to the
''' screen at once; MDIForm builds a new one for every redraw and draws through MyGraphic. The
''' constructor sizes the bitmap to the given width and height, using 160 by 120 when either is zero
''' or negative, and clears it to the background colour. A custom coordinate window starts equal to
''' the pixel size; conversions divide or multiply by custom size over pixel size and offset by left
''' or top, e.g. custom width 1000 on 500 pixels maps X 200 to pixel 100.
''' </summary>
Public Class MyCanvas
    Private CWidth As Double
    Private CHeight As Double
    Private CLeft As Double
    Private CTop As Double
    'Original coordinate of the pic on which user is working on
    Private OWidth As Integer
    Private OHeight As Integer
    Private OLeft As Integer
    Private OTop As Integer
    'pic to draw on temporary bmp
    Public Mybmp As System.Drawing.Bitmap
    Public MyGraphic As System.Drawing.Graphics
    Public Pen As New System.Drawing.Pen(System.Drawing.Color.Black)
    Private BackColor As Color
    Public Sub New(ByVal Width As Integer, ByVal Height As Integer, _
                ByVal BackgroundColor As Color)
        'copy the original width and height
        OWidth = Width
        OHeight = Height
        OLeft = 0
        OTop = 0

        'initialize canvas dimensions with original size
        CWidth = OWidth
        CHeight = OHeight
        CLeft = OLeft
        CTop = OTop
        'Create the bmp with width and height
        'if width or height is <=0 , just create the
        'dummy bmp to satisfy g and Mybmp declartions
        If Width <= 0 Or Height <= 0 Then
            Mybmp = New Bitmap(160, 120)
        Else
            Mybmp = New Bitmap(Width, Height)
        End If
        'Create a new graphic from the Mybmp
        MyGraphic = Graphics.FromImage(Mybmp)
        BackColor = BackgroundColor
        MyGraphic.Clear(BackColor)

    End Sub
    Public Property CustomWidth() As Double
        Get
            Return CWidth
        End Get
        Set(ByVal value As Double)
            CWidth = value
        End Set
    End Property
    Public Property CustomHeight() As Double
        Get
            Return CHeight
        End Get

        Set(ByVal value As Double)
            CHeight = value
        End Set
    End Property
    Public Property CustomLeft() As Double
        Get
            Return CLeft
        End Get

        Set(ByVal value As Double)
            CLeft = value
        End Set

    End Property
    Public Property CustomTop() As Double
        Get
            Return CTop
        End Get

        Set(ByVal value As Double)
            CTop = value
        End Set
    End Property
    Public ReadOnly Property Width() As Integer
        Get
            Return OWidth
        End Get
    End Property
    Public ReadOnly Property Height() As Integer
        Get
            Return OHeight
        End Get
    End Property

    Public ReadOnly Property TransformFactorX() As Double
        Get
            Return CWidth / OWidth
        End Get
    End Property

    Public ReadOnly Property TransformFactorY() As Double
        Get
            Return CHeight / OHeight
        End Get
    End Property
    Public Function CXtoPix(ByVal X As Double) As Integer
        Try
            Return (X - CustomLeft) / TransformFactorX
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function
    Public Function CYtoPix(ByVal Y As Double) As Integer
        Try
            Return (Y - CustomTop) / TransformFactorY
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Function CWtoPix(ByVal CustWidth As Double) As Integer
        Try
            Return CustWidth / TransformFactorX
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Function CHtoPix(ByVal CustHeight As Double) As Integer
        Try
            Return -CustHeight / TransformFactorY
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Function

    Public Function PixToCX(ByVal X As Integer) As Double
        Try
            Return X * TransformFactorX + CustomLeft
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Function PixToCY(ByVal Y As Integer) As Double
        Try
            Return Y * TransformFactorY + CustomTop
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function


    Public Sub DrawStepWave(ByRef MyPen As System.Drawing.Pen, ByRef DPoint() As System.Drawing.Point)
        Dim N As Long
        Dim Points() As System.Drawing.Point
        If IsNothing(DPoint) Then
            Exit Sub
        End If
        ReDim Points(DPoint.Length * 2 - 1)
        For N = 0 To UBound(DPoint)
            Points(2 * N).X = DPoint(N).X
            Points(2 * N + 1).X = DPoint(N).X
        Next N
    End Sub

End Class
