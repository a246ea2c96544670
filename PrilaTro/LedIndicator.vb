' Shows an LED as a bitmap picked from the bundled LED resources by its on/off state and the color
' chosen for each state, with a label beside it for its caption. Setting State, OnColor or
' OffColor stores the value and calls ChangeImage, which swaps the picture at once. Clicking the
' picture raises LedClick with the indicator itself as sender. BitNumber is only stored here, for
' callers to read.
Imports System.ComponentModel

Public Class LedIndicator
    Implements TreeDesigner.UserControls.IHasCaption

    Public Event LedClick(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Starts at -1, below any one-based index; this class never reads the value itself.
    ''' </summary>
    Private _bitNumber As Integer = -1
    Private _state As LedStates = LedStates.Off
    Private _onColor As LedColors = LedColors.Red
    Private _offColor As LedColors = LedColors.Black

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Double buffering reduces flicker when ChangeImage swaps the picture.
        Me.DoubleBuffered = True
    End Sub

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property Text As String
        Get
            Return lblText.Text
        End Get
        Set(ByVal value As String)
            lblText.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Caption and Text read and write the same label, so setting one changes the other too.
    ''' </summary>
    Public Property Caption As String Implements TreeDesigner.UserControls.IHasCaption.Caption
        Get
            Return lblText.Text
        End Get
        Set(ByVal value As String)
            lblText.Text = value
        End Set
    End Property

    <ComponentModel.Description("The index (one based) of the bit to be reflected.")>
    Public Property BitNumber As Integer
        Get
            Return _bitNumber
        End Get
        Set(ByVal value As Integer)
            _bitNumber = value
        End Set
    End Property

    Public Property State As LedStates
        Get
            Return _state
        End Get
        Set(ByVal value As LedStates)
            _state = value
            ChangeImage()
        End Set
    End Property

    Public Property OnColor As LedColors
        Get
            Return _onColor
        End Get
        Set(ByVal value As LedColors)
            _onColor = value
            ChangeImage()
        End Set
    End Property

    Public Property OffColor As LedColors
        Get
            Return _offColor
        End Get
        Set(ByVal value As LedColors)
            _offColor = value
            ChangeImage()
        End Set
    End Property

    Public Property UseHandCursor As Boolean
        Get
            ' Derived from the picture's cursor rather than stored, so any cursor other than Hand
            ' reads as False; setting False always picks Arrow.
            Return picIndicator.Cursor = Cursors.Hand
        End Get
        Set(ByVal value As Boolean)
            If value Then
                picIndicator.Cursor = Cursors.Hand
            Else
                picIndicator.Cursor = Cursors.Arrow
            End If
        End Set
    End Property

    Private Sub ChangeImage()
        ' Any state other than On shows OffColor.
        If (State = LedStates.On) Then
            picIndicator.Image = GetLed(OnColor)
        Else
            picIndicator.Image = GetLed(OffColor)
        End If
    End Sub

    Private Function GetLed(ledColor As LedColors) As Bitmap
        Select Case ledColor
            Case LedColors.Red
                Return My.Resources.LedResources.Red
            Case LedColors.Green
                Return My.Resources.LedResources.Green
            ' Any color other than Red or Green, Black included, falls back to the black bitmap.
            Case Else
                Return My.Resources.LedResources.Black
        End Select
    End Function

    Private Sub picIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picIndicator.Click
        ' Passes the control itself as sender, so handlers see the LedIndicator rather than the
        ' inner PictureBox.
        RaiseEvent LedClick(Me, e)
    End Sub

End Class
