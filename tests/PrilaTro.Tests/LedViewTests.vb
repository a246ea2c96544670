''' <summary>
''' Draws a three-LED view into a bitmap and checks which LEDs light red for a given value.
''' </summary>
Public Class LedViewTests
    Private Shared Function IsRed(ByVal c As Color) As Boolean
        Return c.R > 150 AndAlso c.G < 80 AndAlso c.B < 80
    End Function

    <Fact>
    Public Sub LedView_LightsLedIForBitIMinusOne()
        UiThread.Run(Sub()
                         ' 5 is binary 101, and with 20-pixel LEDs the samples at x 7, 27 and 47
                         ' fall in the first, second and third LED, so only the first and third
                         ' are lit.
                         Using view As New LedView With {.NumLeds = 3, .LedWidth = 20, .Size = New Size(60, 15), .Value = 5}
                             Using bmp As New Bitmap(60, 15)
                                 view.DrawToBitmap(bmp, New Rectangle(0, 0, 60, 15))
                                 Assert.True(IsRed(bmp.GetPixel(7, 7)))
                                 Assert.False(IsRed(bmp.GetPixel(27, 7)))
                                 Assert.True(IsRed(bmp.GetPixel(47, 7)))
                             End Using
                         End Using
                     End Sub)
    End Sub
End Class
