''' <summary>
''' Checks that ComplexFFT of eight samples of a cosine with three cycles returns 3, the bin of its
''' peak.
''' </summary>
Public Class FFTTests
    <Fact>
    Public Sub ComplexFFTReturnsThePeakBin()
        Dim Transform As New FFT()
        Transform.CFourier()
        Dim Samples(7) As Double
        For k = 0 To 7
            Samples(k) = Math.Cos(2 * Math.PI * 3 * k / 8)
        Next
        Assert.Equal(3L, Transform.ComplexFFT(Samples, 8, 8, 1))
    End Sub
End Class
