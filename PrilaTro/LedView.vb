' Draws a grid of LED bitmaps, one per bit of Value, each followed by a caption. Every property
' setter invalidates the control, so OnPaint redraws from current state. LEDs are laid out left to
' right and wrap to a new row once as many cells of LedWidth as fit the padded width are placed.
' Captions come from an internal string collection that SetCaptions replaces and ClearCaptions
' empties. LedViewDesigner adds a dashed outline at design time.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Runtime.InteropServices
Imports System.Resources

<Designer(GetType(LedViewDesigner))> _
Partial Public Class LedView

    ''' <summary>
    ''' Read as a bitmask: bit 0 lights LED 1, so Value = 5 lights LEDs 1 and 3.
    ''' </summary>
    Private _value As Integer = 0

    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal Value As Integer)
            _value = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' LEDs past 32 always draw as off, because the bit array built from one Integer has 32 bits.
    ''' </summary>
    Private _numLeds As Integer = 10

    Public Property NumLeds() As Integer
        Get
            Return _numLeds
        End Get
        Set(ByVal Value As Integer)
            _numLeds = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Horizontal pitch of one cell (image, 2-pixel gap, caption); it also sets how many LEDs fit
    ''' per row.
    ''' </summary>
    Private _ledWidth As Integer = 67

    Public Property LedWidth() As Integer
        Get
            Return _ledWidth
        End Get
        Set(ByVal Value As Integer)
            _ledWidth = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Extra pixels added below each row before the next one starts.
    ''' </summary>
    Private _verticalSpacing As Integer = 5

    Public Property VerticalSpacing() As Integer
        Get
            Return _verticalSpacing
        End Get
        Set(ByVal Value As Integer)
            _verticalSpacing = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Entries are matched to LEDs by position; LEDs beyond the collection's count get an empty
    ''' caption.
    ''' </summary>
    Private _ledCaptions As Specialized.StringCollection = New Specialized.StringCollection()

    <Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(UITypeEditor))> _
    Private Property LedCaptions() As Specialized.StringCollection
        Get
            Return _ledCaptions
        End Get
        Set(ByVal Value As Specialized.StringCollection)
            _ledCaptions = Value
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' To improve drawing performance, set the following styles
        SetStyle( _
            ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.ResizeRedraw Or _
            ControlStyles.UserPaint Or _
            ControlStyles.DoubleBuffer Or _
            ControlStyles.SupportsTransparentBackColor _
            , _
            True)

        UpdateStyles()

        'Default size & transparent background
        Me.BackColor = Color.Transparent
        Me.Size = New Size(100, 100)

        'Test Captions
        Dim x As Integer
        For x = 1 To 50
            ' Default captions "1" to "50", one per LED position.
            Me.LedCaptions.Add(x.ToString())
        Next
    End Sub

    'Graphics Pens & Brushes
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Dim graph As Graphics = e.Graphics

        Dim textBrush As SolidBrush = New SolidBrush(Me.ForeColor)

        'Load bitmaps, no cross platform compatibility protection
        Dim onImage As Bitmap = My.Resources.LedResources.Red
        Dim offImage As Bitmap = My.Resources.LedResources.Black
        Dim startx As Integer = Me.Padding.Left
        Dim starty As Integer = Me.Padding.Top
        Dim maxwidth As Integer = (Me.Width - Me.Padding.Horizontal)
        ' Both images are drawn as a square whose side is the on-image height.
        Dim ledsize As Integer = onImage.Height

        'Calculate number of leds wide (at most)
        Dim ledsWidth As Integer = CInt(Math.Floor(maxwidth / Me.LedWidth))
        If (ledsWidth = 0) Then ledsWidth = 1

        'Make string format for centered text drawing
        Dim fmt As StringFormat = New StringFormat()
        ' Only vertical centering is set; captions stay left-aligned in their cell.
        fmt.LineAlignment = StringAlignment.Center

        'Make bit array with our value then start drawing
        Dim onoffs As BitArray = New BitArray(New Integer() {Me.Value})

        Dim i As Integer
        For i = 1 To Me.NumLeds
            Dim cur As Bitmap = offImage
            ' The Length check sends LEDs above 32 to the off image instead of indexing past the
            ' array.
            If (onoffs.Length >= i AndAlso onoffs(i - 1)) Then
                cur = onImage
            End If

            Dim caption As String = ""
            If LedCaptions.Count >= i Then caption = LedCaptions(i - 1)

            'Draw Image
            graph.DrawImage(cur, New Rectangle(startx, starty, ledsize, ledsize))

            'Draw Caption
            graph.DrawString(caption, Font, textBrush, New Rectangle(startx + ledsize + 2, starty, Me.LedWidth - ledsize - 2, ledsize), fmt)

            'See if it's time to start a new row
            startx += Me.LedWidth
            ' With 3 per row, after LED 3 x returns to the left padding and y moves down by
            ' ledsize plus VerticalSpacing.
            If (i Mod ledsWidth = 0) Then
                startx = Padding.Left
                starty += ledsize + Me.VerticalSpacing 'gap
            End If
        Next

        ' Releases the objects used for this paint pass.
        fmt.Dispose()
        textBrush.Dispose()
        onImage.Dispose()
        offImage.Dispose()
    End Sub

    ''' <summary>
    ''' Copies each string into the control's own collection, so the passed collection is not kept;
    ''' captions must not be Nothing.
    ''' </summary>
    Public Sub SetCaptions(ByVal captions As Specialized.StringCollection)
        LedCaptions.Clear()

        Dim en As Specialized.StringEnumerator = captions.GetEnumerator()
        While (en.MoveNext())
            LedCaptions.Add(en.Current())
        End While

        Me.Invalidate()
    End Sub

    Public Sub ClearCaptions()
        Me.LedCaptions.Clear()
        Me.Invalidate()
    End Sub
End Class

''' <summary>
''' Design-time helper attached to LedView through the Designer attribute.
''' </summary>
Public Class LedViewDesigner
    Inherits ControlDesigner

    Protected Overrides Sub OnPaintAdornments(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintAdornments(pe)

        Dim g As Graphics = pe.Graphics
        Dim control As Control

        control = CType(MyBase.Component, Control)
        ' Nothing is drawn if the component is not a Control.
        If control Is Nothing Then Exit Sub

        ' Adjust the suggested size of rectangle to place inside the control
        Dim r As Rectangle
        ' The dashed outline covers the full bounds so a transparent LedView remains visible on
        ' the design surface.
        r = New Rectangle(0, 0, control.Width, control.Height)

        ControlPaint.DrawBorder(g, r, SystemColors.ControlDark, ButtonBorderStyle.Dashed)
    End Sub
End Class
