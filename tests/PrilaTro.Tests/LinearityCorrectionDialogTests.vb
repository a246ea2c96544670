Imports PrilaTro.DeviceHelpers
Imports ZedGraph

Public Class LinearityCorrectionDialogTests
    <Fact>
    Public Sub Dialog_ShowsTheAverageDeviationPerSensorPosition_OnItsChart()
        UiThread.Run(Sub()
                         ' The capture's arrays as DiagnosticsControl hands them on: per sensor position 0..512,
                         ' the sum of the deviations and the count of samples.
                         Dim arr(512), num(512) As Integer
                         Dim sampled(512) As Boolean
                         arr(3) = 30 : num(3) = 4 : sampled(3) = True
                         arr(7) = -5
                         Using device As New RoboRunDevice(), dialog As New LinearityCorrectionDialog(device, 1, arr, num, sampled)
                             dialog.Show()
                             Pump(Function() False, 200)
                             Dim points = CType(dialog.lineChart.Controls(0), ZedGraphControl).GraphPane.CurveList(0).Points
                             Assert.Equal(513, points.Count)
                             Assert.Equal({3.0, 7.5}, {points(3).X, points(3).Y})
                             ' A position without samples shows its sum.
                             Assert.Equal(-5.0, points(7).Y)
                             Assert.Equal({512.0, 0.0}, {points(512).X, points(512).Y})
                             dialog.Close()
                         End Using
                     End Sub)
    End Sub
End Class
