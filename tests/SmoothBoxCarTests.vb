''' <summary>
''' Tests drive the SmoothBoxCar plug-in only through ISmoothSlider, each on a fresh instance, so no
''' slider change carries between tests. They expect the default setting to give a centred
''' five-point mean with NaN at the two edge points on each side, slider 3 to report a window of 7,
''' an empty trace to throw, and slider 0 to return the input unchanged.
''' </summary>
Public Class SmoothBoxCarTests

    Private Shared Function Smoothed(smoother As ISmoothSlider, trace() As Double) As Double()
        Dim output() As Double = Nothing
        smoother.Smooth(trace, output)
        Return output
    End Function

    <Fact>
    Public Sub DefaultWindowGivesCentredFivePointMean()
        Dim smoother As ISmoothSlider = New SmoothBoxCar.SmoothBoxCar()
        Dim trace() As Double = {1, 4, 9, 16, 25, 36, 49, 64}
        Dim output = Smoothed(smoother, trace)

        Assert.Equal(trace.Length, output.Length)
        ' With five points, the two points at each end lack a full window, so they must be NaN.
        For Each i In {0, 1, 6, 7}
            Assert.True(Double.IsNaN(output(i)))
        Next
        For i = 2 To 5
            Assert.Equal((trace(i - 2) + trace(i - 1) + trace(i) + trace(i + 1) + trace(i + 2)) / 5, output(i), 9)
        Next
    End Sub

    <Fact>
    Public Sub SliderSetsWindow()
        Dim smoother As ISmoothSlider = New SmoothBoxCar.SmoothBoxCar()
        smoother.SliderValue = 3

        Assert.Equal("Window", smoother.ParameterLabel)
        Assert.Equal("7", smoother.ParameterValue)
    End Sub

    <Fact>
    Public Sub SmoothBranches()
        Dim smoother As ISmoothSlider = New SmoothBoxCar.SmoothBoxCar()
        Dim ex = Assert.Throws(Of Exception)(Sub() Smoothed(smoother, {}))
        Assert.StartsWith("Boxcar smooth failed", ex.Message)

        Dim short3 = Smoothed(smoother, {2, 5, 11})
        Assert.True(Double.IsNaN(short3(0)))
        ' 6 equals (2+5+11)/3, the mean of all three points.
        Assert.Equal(6, short3(1), 9)
        Assert.True(Double.IsNaN(short3(2)))

        smoother.SliderValue = 0
        Assert.Equal({3.0, 1, 4}, Smoothed(smoother, {3, 1, 4}))
    End Sub

End Class
