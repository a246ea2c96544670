Option Explicit On

Imports PrilaTro.TreeDesigner

''' <summary>Base class for classes that control Led indicators as a list.
''' The main purpose is to allow setting the state of the indicators
''' numerically, for convenience of decoding status bits. </summary>

Public Class LedIndicatorList
    Inherits UserControls.ControlList(Of LedIndicator)


    ''' <summary>Allows displaying status bits, where bit 0 is the first LED, etc.
    ''' Should be write only property. (Read returns zero by default.)</summary>

    Public Property Value() As Integer
        Get
            ' Not specified which is MSB.
            Return 0
        End Get
        Set(ByVal value As Integer)
            ' A BitArray over one Integer holds 32 bits, bit 0 the least significant, so value 5
            ' lights the first and third LEDs.
            Dim b As New BitArray(New Integer() {value})
            For i As Integer = 0 To b.Count - 1
                ' Bits beyond the last LED are ignored, and LEDs past the 32nd are never changed.
                If (i = MyBase.Items.Count) Then Return
                MyBase.Items(i).State = (If(b(i), LedStates.[On], LedStates.Off))
            Next
        End Set
    End Property

    ''' <summary> Clears the text of all LEDs in the list </summary>

    Public Sub ClearText()
        For Each item As LedIndicator In MyBase.Items
            item.Text = ""
        Next
    End Sub
End Class

Public Class VersionInfo
    Public Shared SubVersion As String = ""

    Public Shared Function GetVersionString()
        Dim version As Version = Reflection.Assembly.GetAssembly(GetType(VersionInfo)).GetName().Version
        Dim baseDate As New Date(2000, 1, 1)
        Dim buildDate As DateTime = baseDate.AddDays(version.Build)
        ' SubVersion is appended to the minor number, so 1, 8 and "b" give "Rev 1.8b."; "/"
        ' follows the current culture's date separator.
        Return String.Format("Rev {0}.{1}. {2}", version.Major, version.Minor & SubVersion, buildDate.ToString("M/d/yy"))
    End Function
End Class
