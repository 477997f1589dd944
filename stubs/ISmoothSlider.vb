' Stand-in for the host program's interface assembly: the plug-in interface
' that the host loads smoothing plug-ins through, with only the members
' that SmoothBoxCar implements.
Namespace Agilent.LWD.Ag86038x.PostProcessingInterfaces

    Public Interface ISmoothSlider
        ReadOnly Property ParameterLabel() As String
        ReadOnly Property ParameterValue() As String
        Property SliderValue() As Integer
        ReadOnly Property SliderStepCount() As Integer
        ReadOnly Property ShortName() As String
        ReadOnly Property Description() As String
        ReadOnly Property Visible() As Boolean
        Sub Smooth(ByRef InputTrace() As Double, ByRef OutputTrace() As Double)
    End Interface

End Namespace
