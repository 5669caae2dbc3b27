' Maps between a user-defined coordinate rectangle and the pixels of an off-screen bitmap, and
' draws onto that bitmap. The constructor creates the bitmap and its Graphics, clears it to the
' background colour, and starts the custom rectangle equal to the pixel size, so both scale
' factors begin at 1. Callers then set CustomLeft, CustomTop, CustomWidth and CustomHeight,
' convert with the CXtoPix family and its PixToC inverses, and call DisposeItem when drawing is
' done. Option Strict Off lets those conversions narrow Double to Integer implicitly.
Option Strict Off
Option Explicit On

Public Class MyCanvas
    Private CWidth, CHeight As Double 'Custom size of the canvas
    Private CLeft, CTop As Double 'Custom coordinate of the Topleft corner
    Private OWidth, OHeight As Integer 'Physical size of the canvas
    Private OLeft, OTop As Integer 'Physical coordinate of the Topleft corner
    Public Mybmp As Bitmap
    Public MyGraphic As Graphics
    Public Pen As Pen = New Pen(Color.Black)
    Private BackColor As Color
    ''' <summary>
    ''' Non-positive sizes still create a 160 by 120 bitmap, but Width and Height then report the
    ''' values passed in.
    ''' </summary>
    Public Sub New(ByVal Width As Integer, ByVal Height As Integer, ByVal BackgroundColor As Color)
        OWidth = Width

        OHeight = Height

        OLeft = 0

        OTop = 0

        CWidth = OWidth

        CHeight = OHeight

        CLeft = OLeft

        CTop = OTop

        If Width <= 0 Or Height <= 0 Then
            Mybmp = New Bitmap(160, 120)

        Else
            Mybmp = New Bitmap(Width, Height)

        End If

        MyGraphic = Graphics.FromImage(Mybmp)

        BackColor = BackgroundColor

        MyGraphic.Clear(BackColor)

    End Sub
    ''' <summary>
    ''' Each field is set to Nothing after disposal, so a second call does nothing.
    ''' </summary>
    Public Sub DisposeItem()

        If Mybmp IsNot Nothing Then

            Mybmp.Dispose()

            Mybmp = Nothing

        End If

        If MyGraphic IsNot Nothing Then

            MyGraphic.Dispose()

            MyGraphic = Nothing

        End If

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
    ''' <summary>
    ''' Custom units per pixel; for CustomWidth 10 on a 500-pixel canvas this is 0.02.
    ''' </summary>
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
    ''' <summary>
    ''' Offset from CustomLeft divided by units per pixel, rounded to Integer on assignment; with
    ''' factor 0.02 and CustomLeft -2, X = 3 gives 5 / 0.02 = 250. If the conversion throws, the
    ''' error is shown in a message box and 0 is returned.
    ''' </summary>
    Public Function CXtoPix(ByVal X As Double) As Integer
        Dim T As Integer
        Try


            T = (X - CustomLeft) / TransformFactorX


        Catch ex As Exception


            MsgBox(ex.ToString)


        End Try


        Return T


    End Function
    Public Function CYtoPix(ByVal Y As Double) As Integer
        Dim T As Integer
        Try


            T = (Y - CustomTop) / TransformFactorY


        Catch ex As Exception


            MsgBox(ex.ToString)


        End Try


        Return T


    End Function
    Public Function CWtoPix(ByVal CustWidth As Double) As Integer
        Dim T As Integer
        Try


            T = CustWidth / TransformFactorX


        Catch ex As Exception


            MsgBox(ex.ToString)


        End Try


        Return T


    End Function
    ''' <summary>
    ''' Negated, so a positive custom height gives a negative pixel height; 1 unit at factor 0.02
    ''' gives -50.
    ''' </summary>
    Public Function CHtoPix(ByVal CustHeight As Double) As Integer
        Dim T As Integer
        Try


            T = -CustHeight / TransformFactorY


        Catch ex As Exception


            MsgBox(ex.ToString)


        End Try


        Return T


    End Function
    ''' <summary>
    ''' Inverse of CXtoPix; pixel 250 with factor 0.02 and CustomLeft -2 gives 3.
    ''' </summary>
    Public Function PixToCX(ByVal X As Integer) As Double
        Dim T As Double
        Try
            T = X * TransformFactorX + CustomLeft
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


        Return T


    End Function
    Public Function PixToCY(ByVal Y As Integer) As Double
        Dim T As Double
        Try


            T = Y * TransformFactorY + CustomTop


        Catch ex As Exception


            MsgBox(ex.ToString)


        End Try


        Return T


    End Function
    ''' <summary>
    ''' Returns at once when DPoint is Nothing.
    ''' </summary>
    Public Sub DrawStepWave(ByRef MyPen As Pen, ByRef DPoint As Point())

        If IsNothing(DPoint) Then

            Exit Sub

        End If

        ' Two entries per input point, so indexes 2I and 2I+1 belong to point I; a 3-point array
        ' gives 6 entries, upper bound 5.
        Dim SPoint((DPoint.Length * 2) - 1) As Point

        Dim I As Long

        For I = 0 To UBound(DPoint)

            SPoint(0 + 2 * I).X = DPoint(I).X

            SPoint(1 + 2 * I).X = DPoint(I).X

        Next I


    End Sub


End Class
