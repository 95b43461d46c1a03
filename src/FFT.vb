Public Class FFT

    Dim pi As Double
    Dim vector() As Double
    Sub CFourier()
        ' Must run before ComplexFFT; otherwise pi stays 0, which makes every twiddle angle zero.
        pi = 4 * Math.Atan(1)
        vector = Nothing
    End Sub

    Sub CFourier2()
        If vector IsNot Nothing Then
            vector = {}
        End If

    End Sub
    Function ComplexFFT(ByVal data() As Double, ByVal number_of_samples As Integer, ByVal sample_rate As Integer, ByVal sign As Integer) As Long

        'Initailize all local variables.

        Dim peakIndex As Long
        Dim mmax, j, i, m, n, istep As ULong

        Dim tempReal, tempImaginary, wtemp, theta As Double
        Dim wpr, wpi, wr, wi As Double

        ' Holds interleaved real and imaginary pairs, zero-padded past number_of_samples;
        ' sample_rate 8 gives 16 slots.
        ReDim vector(2 * sample_rate - 1)

        'Load the array with the data from the data() array passed to this function.

        For j = 0 To sample_rate - 1

            If j < number_of_samples Then

                vector(2 * j) = data(j)
            Else
                vector(2 * j) = 0

            End If

            vector(2 * j + 1) = 0

        Next j

        'This is the main FFT computational routine.

        n = (sample_rate << 1)
        j = 0

        ' The bit-reversal reorder walks only the lower half of the index range, and the mirrored
        ' swaps cover the upper half.
        For i = 0 To n / 2 - 1 Step 2

            If j > i Then

                Swap(vector(j), vector(i))
                Swap(vector(j + 1), vector(i + 1))

                If (j / 2 < n / 4) Then

                    Swap(vector(n - (i + 2)), vector(n - (j + 2)))
                    Swap(vector(n - (i + 2) + 1), vector(n - (j + 2) + 1))

                End If

            End If

            m = n >> 1

            Do While (m >= 2 And j >= m)

                j -= m
                m >>= 1

            Loop

            j += m

        Next i

        mmax = 2
        'Operations done in these two loops reflect the two fold summation
        'in the algorithm.

        While (n > mmax)

            'This next line contains an optimization.

            istep = mmax << 1

            'This calculates one term of the twiddle factors.
            theta = sign * (2 * pi / mmax)
            wtemp = Math.Sin(0.5 * theta)
            'These two factors are optimizations.
            'The twiddle factor is calculated using fewer multiplications. 

            wpr = -2 * wtemp * wtemp
            ' wpr equals cos(theta) minus 1, so each pass rotates wr and wi by theta without new
            ' Sin or Cos calls.
            wpi = Math.Sin(theta)

            wr = 1
            wi = 0

            For m = 1 To mmax - 1 Step 2

                ' Indices here are one-based within pairs: vector(i - 1) is the real part and
                ' vector(i) the imaginary part.
                For i = m To n Step istep

                    j = i + mmax

                    'These next four lines mark the change made to the 
                    'Danielson-Lanczos algorithm as presented here 
                    'because of the optimization.

                    tempReal = wr * vector(j - 1) - wi * vector(j)
                    tempImaginary = wr * vector(j) + wi * vector(j - 1)
                    vector(j - 1) = vector(i - 1) - tempReal
                    vector(j) = vector(i) - tempImaginary
                    vector(i - 1) += tempReal
                    vector(i) += tempImaginary

                Next i

                wtemp = wr

                wr += wr * wpr - wi * wpi

                wi += wi * wpr + wtemp * wpi

            Next m

            mmax = istep

        End While

        peakIndex = 0
        ' Compares squared magnitudes against bin 0; sample_rate 8 checks slots 2 to 8, which are
        ' bins 1 to 4.
        For i = 2 To sample_rate Step 2
            If Math.Pow(vector(i), 2) + Math.Pow(vector(i + 1), 2) > Math.Pow(vector(peakIndex), 2) + Math.Pow(vector(peakIndex + 1), 2) Then
                peakIndex = i
            End If
        Next
        ' Converts the slot index to a bin number; slot 6 is bin 3.
        peakIndex = peakIndex / 2
        Return peakIndex

    End Function

    Sub Swap(ByRef a As Object, ByRef b As Object)
        Dim tempVariable As Object
        tempVariable = a
        a = b
        b = tempVariable
    End Sub

End Class
