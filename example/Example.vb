' Does the host program's part: creates the plug-in, sets its slider,
' shows its name and parameter, and smooths the trace in a text file.
' Usage: Example <trace file, one number a line> [slider]
Module Example

    Function Main(args() As String) As Integer
        Dim smoother As ISmoothSlider = New SmoothBoxCar.SmoothBoxCar()
        If args.Length > 1 Then smoother.SliderValue = Integer.Parse(args(1))
        Console.WriteLine(smoother.ShortName & ": " & smoother.Description)
        Console.WriteLine(smoother.ParameterLabel & ": " & smoother.ParameterValue)

        Dim inputTrace = Array.ConvertAll(IO.File.ReadAllLines(args(0)),
                                          Function(line) Double.Parse(line, CultureInfo.InvariantCulture))
        Dim outputTrace() As Double = Nothing
        Try
            smoother.Smooth(inputTrace, outputTrace)
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
        For Each value In outputTrace
            Console.WriteLine(value.ToString(CultureInfo.InvariantCulture))
        Next
        Return 0
    End Function

End Module
