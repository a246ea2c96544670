''' <summary>
''' Checks on the UI thread that an LED control's picture follows its state and that an LED list
''' spreads an integer over its LEDs bit by bit. Centre samples one pixel of the indicator's image,
''' and States joins the list's item states into one string so a whole row can be compared at once.
''' </summary>
Public Class LedIndicatorTests
    Private Shared Function Centre(ByVal led As LedIndicator) As Color
        ' Reads the pixel at (7, 7), inside the drawn lamp; the cast fails if the image is not a
        ' Bitmap.
        Return CType(led.picIndicator.Image, Bitmap).GetPixel(7, 7)
    End Function

    <Fact>
    Public Sub LedIndicator_ShowsTheImageOfItsState()
        UiThread.Run(Sub()
                         Using led As New LedIndicator With {.OnColor = LedColors.Green}
                             led.State = LedStates.On
                             ' On with a green OnColor: the centre must be strongly green with
                             ' little red.
                             Assert.True(Centre(led).G > 150 AndAlso Centre(led).R < 80)
                             led.State = LedStates.Off
                             ' Off gives a dark centre that is still fully opaque.
                             Assert.True(Centre(led).R < 60 AndAlso Centre(led).G < 60 AndAlso Centre(led).A = 255)
                         End Using
                     End Sub)
    End Sub

    Private Shared Function States(ByVal list As LedIndicatorList) As String
        Return String.Join(" ", list.Items.Select(Function(i) i.State.ToString()))
    End Function

    <Fact>
    Public Sub LedIndicatorList_Value_SetsTheLedsBitByBit()
        UiThread.Run(Sub()
                         Using list As New LedIndicatorList With {.ItemsCount = 3}
                             ' 6 is binary 110 and the first LED takes bit 0, which gives Off, On,
                             ' On.
                             list.Value = 6
                             Assert.Equal("Off On On", States(list))
                             ' Bits past the last LED are left out.
                             list.Value = 9
                             ' 9 is binary 1001: bits 0 to 2 give On, Off, Off, and bit 3 has no
                             ' LED.
                             Assert.Equal("On Off Off", States(list))
                         End Using
                     End Sub)
    End Sub
End Class
