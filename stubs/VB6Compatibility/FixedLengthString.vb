' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString (the framework's copy is not in Mono).
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>A string of a fixed length: a shorter value is padded with spaces, a longer one cut.</summary>
    Public Class FixedLengthString
        Private ReadOnly length As Integer
        Private text As String

        Public Sub New(ByVal maxChars As Integer)
            length = maxChars
            text = New String(" "c, maxChars)
        End Sub

        Public Property Value As String
            Get
                Return text
            End Get
            Set(ByVal value As String)
                value = If(value, "")
                text = If(value.Length >= length, value.Substring(0, length), value.PadRight(length))
            End Set
        End Property
    End Class

End Namespace
