Namespace FFT
    ''' <summary>
    ''' Radix-2 fast Fourier transform. NumSamples must be a power of two; ImagIn may be Nothing
    ''' (all zero). The forward transform is unscaled, the inverse one divides by NumSamples.
    ''' </summary>
    Public Class FastFourier
        Public Sub Process(ByVal NumSamples As Integer, ByVal InverseTransform As Boolean, ByVal RealIn() As Double, ByVal ImagIn() As Double, ByVal RealOut() As Double, ByVal ImagOut() As Double)
            Dim i, j, k, n, BlockSize, BlockEnd, Bits As Integer
            ' n And (n - 1) clears the lowest set bit, so the result is zero only for a power of
            ' two. For example, 8 And 7 = 0 is accepted, while 6 And 5 = 4 throws.
            If NumSamples < 2 Or (NumSamples And (NumSamples - 1)) <> 0 Then
                Throw New ArgumentException("NumSamples must be a power of two")
            End If
            ' Bits becomes log2(NumSamples). For NumSamples = 8, the loop stops at Bits = 3.
            Do While (1 << Bits) < NumSamples
                Bits = Bits + 1
            Loop
            ' Bit-reversed copy of the input.
            For i = 0 To NumSamples - 1
                j = 0
                k = i
                ' This reverses the lowest Bits bits of i. With 8 samples, i = 1 (001) gives j = 4
                ' (100). The input is read at i and written at j, so RealOut and ImagOut must be
                ' arrays separate from the inputs, each with at least NumSamples entries.
                For n = 1 To Bits
                    j = (j << 1) Or (k And 1)
                    k = k >> 1
                Next
                RealOut(j) = RealIn(i)
                If ImagIn Is Nothing Then ImagOut(j) = 0 Else ImagOut(j) = ImagIn(i)
            Next
            ' The forward sign makes the twiddle factor cos − i·sin = e^(−2πi·n/BlockSize). The
            ' inverse transform flips that sign.
            Dim AngleSign As Double = If(InverseTransform, -2.0 * Math.PI, 2.0 * Math.PI)
            Dim Ar, Ai, Tr, Ti, Delta As Double
            BlockEnd = 1
            BlockSize = 2
            ' Each pass merges pairs of adjacent half-blocks of BlockEnd points into blocks of
            ' BlockSize points, doubling the size until one block covers all samples.
            Do While BlockSize <= NumSamples
                Delta = AngleSign / BlockSize
                For i = 0 To NumSamples - 1 Step BlockSize
                    For n = 0 To BlockEnd - 1
                        Ar = Math.Cos(n * Delta)
                        Ai = -Math.Sin(n * Delta)
                        j = i + n
                        k = j + BlockEnd
                        ' T = twiddle × X(k) is a complex product. The butterfly then sets X(k) =
                        ' X(j) − T and X(j) = X(j) + T.
                        Tr = Ar * RealOut(k) - Ai * ImagOut(k)
                        Ti = Ar * ImagOut(k) + Ai * RealOut(k)
                        RealOut(k) = RealOut(j) - Tr
                        ImagOut(k) = ImagOut(j) - Ti
                        RealOut(j) = RealOut(j) + Tr
                        ImagOut(j) = ImagOut(j) + Ti
                    Next
                Next
                BlockEnd = BlockSize
                BlockSize = BlockSize << 1
            Loop
            ' Only the inverse divides by NumSamples, so a forward transform followed by an
            ' inverse one returns the original samples.
            If InverseTransform Then
                For i = 0 To NumSamples - 1
                    RealOut(i) = RealOut(i) / NumSamples
                    ImagOut(i) = ImagOut(i) / NumSamples
                Next
            End If
        End Sub
    End Class
End Namespace
