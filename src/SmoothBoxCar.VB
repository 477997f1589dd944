Option Strict On
Option Explicit On

Imports Agilent.LWD.Ag86038x.PostProcessingInterfaces

Public Class SmoothBoxCar : Implements ISmoothSlider

    ' Required, public properties.
    Public ReadOnly Property ParameterLabel() As String _
        Implements ISmoothSlider.ParameterLabel
        Get
            Return "Window" 'moving average window 
        End Get
    End Property

    Public ReadOnly Property ParameterValue() As String _
        Implements ISmoothSlider.ParameterValue
        Get
            Return Format(ConvertSliderToParameter(m_SliderValue), "##0")
        End Get
    End Property

    'parameter slider position
    Private m_SliderStepCount As Integer = 20
    Private m_SliderValue As Integer = 2 '2->5 Range: 2 - m_SliderStepCount

    'moving average window is 2*m_SliderValue+1
    Private Function ConvertSliderToParameter(ByVal value As Integer) As Double
        Return (value * 2) + 1
    End Function

    ' Interface to let Post Frame Control control current
    ' slider position and range.
    Public Property SliderValue() As Integer Implements ISmoothSlider.SliderValue
        Get
            Return m_SliderValue
        End Get
        Set(ByVal Value As Integer)
            m_SliderValue = Value
        End Set
    End Property

    Public ReadOnly Property SliderStepCount() As Integer _
        Implements ISmoothSlider.SliderStepCount
        Get
            Return m_SliderStepCount
        End Get
    End Property

    Public ReadOnly Property ShortName() As String _
        Implements ISmoothSlider.ShortName
        Get
            Return "Boxcar"
        End Get
    End Property

    Public ReadOnly Property Description() As String _
        Implements ISmoothSlider.Description
        Get
            Return "Calculates a moving average using an odd number of consecutive data points centered on each element in the original trace."
        End Get
    End Property

    Public ReadOnly Property Visible() As Boolean _
        Implements ISmoothSlider.Visible
        Get
            Return True
        End Get
    End Property

    Public Sub Smooth(ByRef InputTrace() As Double, _
                      ByRef OutputTrace() As Double) _
                      Implements ISmoothSlider.Smooth

        Dim sum As Double, i As Integer
        Dim average As Double, halfwindow As Integer
        'window size is stored as integer
        Dim window As Integer = CInt(ConvertSliderToParameter(m_SliderValue))
        If InputTrace.Length <= window Then window = InputTrace.Length
        halfwindow = window \ 2

        ReDim OutputTrace(UBound(InputTrace))

        If window = 1 Then
            OutputTrace = InputTrace
            Return
        End If

        Try
            'calculating ing running average
            For i = 0 To halfwindow - 1
                'the datap points that do not conform to the window are initialized to NaN
                sum += InputTrace(i) + InputTrace(i + halfwindow + 1)
                OutputTrace(i) = Double.NaN
            Next
            'first data point in the output file
            average = (sum + InputTrace(halfwindow)) / window
            OutputTrace(halfwindow) = average

            'main calculation loop
            For i = halfwindow + 1 To UBound(InputTrace) - halfwindow
                OutputTrace(i) = OutputTrace(i - 1) + (InputTrace(i + halfwindow) - InputTrace(i - halfwindow - 1)) / window
            Next

            'last data points in the output file
            For i = UBound(InputTrace) - halfwindow + 1 To UBound(InputTrace)
                OutputTrace(i) = Double.NaN
            Next

        Catch ex As Exception
            Throw New Exception("Boxcar smooth failed - " & ex.Message)
        End Try
    End Sub

End Class
