''' <summary>
''' A calibration panel with a caption, two numeric text fields (load and maximum PWM) and a
''' Calibrate button; clicking the button checks that both fields parse as Double and raises
''' Calibrate only if both do. The RLoad and MaxPWM properties parse the text on every read, so a
''' Calibrate handler can read them and get the values just validated.
''' </summary>
Public Class AmpsCalibCtrl
    Public Event Calibrate As EventHandler

    Public Property Caption() As String
        Get
            Return Me.lblName.Text
        End Get
        Set(ByVal Value As String)
            Me.lblName.Text = Value
        End Set
    End Property

    Public Property RLoad() As Double
        Get
            Return Convert.ToDouble(Me.txtLoad.Text.Trim())
        End Get
        Set(ByVal value As Double)
            ' "#0.0#" gives one or two decimals, e.g. 5 shows as "5.0" and 3.456 as "3.46".
            Me.txtLoad.Text = value.ToString("#0.0#")
        End Set
    End Property

    Public Property MaxPWM() As Double
        Get
            Return Convert.ToDouble(Me.txtMaxPWM.Text.Trim())
        End Get
        Set(ByVal value As Double)
            Me.txtMaxPWM.Text = value.ToString("#0.0#")
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The border is drawn after the base paint so it sits on top; Width - 1 and Height - 1
        ' keep the right and bottom edges inside the control.
        MyBase.OnPaint(e)

        'Draw Border
        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, Width - 1, Height - 1))
    End Sub

    Private Sub btnCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalibrate.Click
        'Validate R-Load & Max PWM
        Dim dbl As Double

        ' R-Load is checked first, so with both fields invalid only R-Load is focused and
        ' reported; dbl is discarded, and only the exception matters.
        Try
            dbl = Me.RLoad
        Catch ex As Exception
            Me.txtLoad.Focus()
            Me.txtLoad.SelectAll()
            MsgBox("Invalid R-Load value, please enter a valid value and try again.")
            Exit Sub
        End Try

        Try
            dbl = Me.MaxPWM
        Catch ex As Exception
            Me.txtMaxPWM.Focus()
            Me.txtMaxPWM.SelectAll()
            MsgBox("Invalid Max PWM value, please enter a valid value and try again.")
            Exit Sub
        End Try

        'Raise Calibrate Event
        RaiseEvent Calibrate(Me, EventArgs.Empty)
    End Sub

End Class
