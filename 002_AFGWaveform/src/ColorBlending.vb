Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Combines a region of one bitmap into another pixel by pixel with a raster operation.
''' </summary>
Public Class ColorBlending
    Public Enum BlendOperation
        ROP_SourceAND
    End Enum

    ''' <summary>
    ''' Combines the Width x Height region of Source at (SourceX, SourceY) into Dest at (DestX, DestY);
    ''' the parts outside either bitmap are left out. ROP_SourceAND: dest = source And dest.
    ''' </summary>
    Public Sub BlendImages(ByVal Source As Bitmap, ByVal SourceX As Integer, ByVal SourceY As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Dest As Bitmap, ByVal DestX As Integer, ByVal DestY As Integer, ByVal Operation As BlendOperation)
        If SourceX < 0 Then Width += SourceX : DestX -= SourceX : SourceX = 0
        If SourceY < 0 Then Height += SourceY : DestY -= SourceY : SourceY = 0
        If DestX < 0 Then Width += DestX : SourceX -= DestX : DestX = 0
        If DestY < 0 Then Height += DestY : SourceY -= DestY : DestY = 0
        Width = Math.Min(Width, Math.Min(Source.Width - SourceX, Dest.Width - DestX))
        Height = Math.Min(Height, Math.Min(Source.Height - SourceY, Dest.Height - DestY))
        If Width <= 0 Or Height <= 0 Then Exit Sub
        ' Both bitmaps are locked whole and each row is reached by its offset: Mono's libgdiplus
        ' writes a locked part that is away from the corner back at (0,0) as well.
        Dim SrcData As BitmapData = Source.LockBits(New Rectangle(0, 0, Source.Width, Source.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim DstData As BitmapData = Dest.LockBits(New Rectangle(0, 0, Dest.Width, Dest.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        Dim SrcRow(Width - 1), DstRow(Width - 1) As Integer
        For y As Integer = 0 To Height - 1
            Dim SrcAt As IntPtr = SrcData.Scan0 + (SourceY + y) * SrcData.Stride + SourceX * 4
            Dim DstAt As IntPtr = DstData.Scan0 + (DestY + y) * DstData.Stride + DestX * 4
            Marshal.Copy(SrcAt, SrcRow, 0, Width)
            Marshal.Copy(DstAt, DstRow, 0, Width)
            For x As Integer = 0 To Width - 1
                DstRow(x) = SrcRow(x) And DstRow(x)
            Next
            Marshal.Copy(DstRow, 0, DstAt, Width)
        Next
        Source.UnlockBits(SrcData)
        Dest.UnlockBits(DstData)
    End Sub
End Class
