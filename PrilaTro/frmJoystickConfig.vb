''' <summary>
''' Joystick configuration window, that scales the joystick positions
''' to the ranges of the command sliders they are associated with.
''' </summary>
Public Class frmJoystickConfig

    ''' <summary>
    ''' This event is fired when a joystick position is adjusted, and set to a new value
    ''' </summary>
    Public Event AdjustedPosChanged(ByVal posType As JoystickPositionType,
                                    ByVal value As Integer)

    ''' <summary>
    ''' The roborun form, that can be set
    ''' </summary>
    Public Property RoborunForm As Roborun = Nothing

    ''' <summary>
    ''' X Joystick Slider that is associated with the adjusted X
    ''' </summary>
    Public Property SliderX As TrackBar = Nothing

    ''' <summary>
    ''' Y Joystick Slider that is associated with the adjusted Y
    ''' </summary>
    Public Property SliderY As TrackBar = Nothing

    ''' <summary>
    ''' Rudder and throttle sliders, filled in by SetJoystickSlider; while one is Nothing, its axis
    ''' value is passed on unscaled.
    ''' </summary>
    Public Property SliderRudder As TrackBar = Nothing
    Public Property SliderThrottle As TrackBar = Nothing

#Region " Normal Form Stuff "

    ''' <summary>
    ''' Closing only hides the form, so the joystick keeps running and the form can be shown again;
    ''' the joystick is stopped only in FormClosed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Writes the control's CorrectlyConnected state into lblCorrConn. ScanJoystickPort then reads
    ''' that label's text back as the result of each probe, so the "Yes" text here must match the
    ''' comparison there.
    ''' </summary>
    Private Sub GetCaps()

        If (joystick.CorrectlyConnected = True) Then
            lblCorrConn.ForeColor = Color.Green
            lblCorrConn.Text = "Yes"
        Else
            lblCorrConn.ForeColor = Color.Red
            lblCorrConn.Text = "No"
        End If

    End Sub

    ''' <summary>
    ''' Switches the control to the given joystick ID and refreshes the connection label at once, so
    ''' the caller can read the label as the result for that ID.
    ''' </summary>
    Private Sub SetJoystickID(ByVal index As Integer)
        joystick.JoystickID = index
        GetCaps()
    End Sub

    ''' <summary>
    ''' Probes joystick IDs 0 to 3 in order and stops at the first one that reports a connection.
    ''' The value 99 means none was found. The scan exits at once when RoborunForm is not set,
    ''' because its result is shown by enabling or disabling that form's joystick checkbox.
    ''' </summary>
    Private Sub ScanJoystickPort()
        Dim foundJoystick As Boolean = True
        Dim currentPort As Integer = 99

        If IsNothing(RoborunForm) Then Exit Sub

        Try
            'Scan port 0
            SetJoystickID(0)


            ' The label text written by GetCaps is the only test of whether this ID is connected.
            If lblCorrConn.Text = "Yes" Then
                currentPort = 0
            Else
                'Scan port 1
                SetJoystickID(1)


                If lblCorrConn.Text = "Yes" Then
                    currentPort = 1
                Else
                    'Scan port 2
                    SetJoystickID(2)


                    If lblCorrConn.Text = "Yes" Then
                        currentPort = 2
                    Else
                        'Scan port 3
                        SetJoystickID(3)


                        If lblCorrConn.Text = "Yes" Then
                            currentPort = 3
                        Else
                            foundJoystick = False
                            currentPort = 99
                        End If
                    End If
                End If
            End If

        Catch
            ' Any exception while switching IDs is treated the same as finding no joystick.
            currentPort = 99
        End Try

        ' The timer calls this repeatedly, so TStart runs again on every scan that finds a
        ' joystick, not just the first one.
        If currentPort <> 99 Then
            lblCurrentPort.Text = currentPort
            GetCaps()
            joystick.TStart()
            RoborunForm.chkEnableJoystick.Enabled = True
        Else
            lblCurrentPort.Text = "No Joystick"
            If RoborunForm IsNot Nothing Then
                RoborunForm.chkEnableJoystick.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the list of position types for both dropdowns, then scans for a joystick. Each
    ''' dropdown gets its own list instance. Two combo boxes bound to one list share a
    ''' CurrencyManager, and choosing an item in one would then change the other.
    ''' </summary>
    Public Sub StartJoystick()
        Dim l As New List(Of KeyValuePair(Of Integer, String))
        Dim text As String
        Dim n As Integer

        For Each val As JoystickPositionType In [Enum].GetValues(GetType(JoystickPositionType))
            n = Convert.ToInt32(val)
            text = val.ToString("G")
            ' Only the two stick axes get friendly text; every other type shows its enum name.
            If val = JoystickPositionType.JoysticX Then text = "Joystick X"
            If val = JoystickPositionType.JoysticY Then text = "Joystick Y"
            l.Add(New KeyValuePair(Of Int32, String)(n, text))
        Next

        ddlJoystickSlider1.DataSource = l
        ddlJoystickSlider1.ValueMember = "Key"
        ddlJoystickSlider1.DisplayMember = "Value"

        l = New List(Of KeyValuePair(Of Integer, String))
        For Each val As JoystickPositionType In [Enum].GetValues(GetType(JoystickPositionType))
            n = Convert.ToInt32(val)
            text = val.ToString("G")
            If val = JoystickPositionType.JoysticX Then text = "Joystick X"
            If val = JoystickPositionType.JoysticY Then text = "Joystick Y"
            l.Add(New KeyValuePair(Of Int32, String)(n, text))
        Next

        ddlJoystickSlider2.DataSource = l
        ddlJoystickSlider2.ValueMember = "Key"
        ddlJoystickSlider2.DisplayMember = "Value"

        ' The scan runs after both dropdowns are bound, so it sees the form fully set up.
        ScanJoystickPort()
    End Sub

    Private Sub joystick_ButtonPressed(ByVal sender As Object, ByVal e As AxJKJoystick2.__JKJoystick_ButtonPressedEvent) Handles joystick.ButtonPressed
        ' Errors while updating the label are ignored, so a failure here never interrupts the
        ' joystick events.
        On Error Resume Next

        lblLastAction.Text = "Button pressed: " & CStr(e.iD)
    End Sub

    Private Sub joystick_ButtonReleased(ByVal sender As Object, ByVal e As AxJKJoystick2.__JKJoystick_ButtonReleasedEvent) Handles joystick.ButtonReleased
        On Error Resume Next

        lblLastAction.Text = "Button released: " & CStr(e.iD)
    End Sub

    Private Sub btnControlPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnControlPanel.Click
        'appears the dialog where you adjust the joystick parameters
        joystick.ShowSetupDialog()
    End Sub


    ''' <summary>
    ''' Maps hat positions 0 to 8 to text. Any other value leaves the label unchanged.
    ''' </summary>
    Private Sub joystick_CoolieChanged(ByVal sender As Object, ByVal e As AxJKJoystick2.__JKJoystick_CoolieChangedEvent) Handles joystick.CoolieChanged

        Select Case e.newCoolie
            Case 0 'centered
                lblCoolieHatPosition.Text = "Middle"
            Case 1 'up
                lblCoolieHatPosition.Text = "Up"
            Case 2 ' up-right
                lblCoolieHatPosition.Text = "Upper-right"
            Case 3 ' right
                lblCoolieHatPosition.Text = "Right"
            Case 4 ' down right
                lblCoolieHatPosition.Text = "Lower-right"
            Case 5 ' down 
                lblCoolieHatPosition.Text = "Down"
            Case 6 ' down left
                lblCoolieHatPosition.Text = "Lower-left"
            Case 7 ' left 
                lblCoolieHatPosition.Text = "Left"
            Case 8 ' up left 
                lblCoolieHatPosition.Text = "Upper-left"
        End Select

    End Sub

    ''' <summary>
    ''' Times how long the joystick has kept reporting all four raw axes as zero. PosChange uses
    ''' this to hold back those reports.
    ''' </summary>
    Dim watch As New Stopwatch

    ''' <summary>
    ''' MAX_VALUE is the full raw axis value and is also the mirror point for inversion;
    ''' MAX_SKIP_TIME is in milliseconds.
    ''' </summary>
    Const MAX_VALUE As Int32 = 65535
    Const MAX_SKIP_TIME As Int32 = 500

    ''' <summary>
    ''' Scales a raw axis value linearly onto minValue..maxvalue, clamps it to that range, and snaps
    ''' results within 10 of the midpoint to the midpoint. For a slider of -1000..1000, the center
    ''' is 0; a raw value of 33000 gives Int(-1000 + 33000/65534*2000) = 7, and 7 snaps to 0. A raw
    ''' value of 0 gives -1000, and 65535 gives 1000.
    ''' </summary>
    Private Function Adjust(ByVal value As Int32, ByVal minValue As Int32, ByVal maxvalue As Int32)
        Dim res As Int32 = value
        Dim center As Int32 = CInt(Int(minValue + (maxvalue - minValue) / 2))

        ' Int floors the floating result. Dividing by MAX_VALUE - 1 lets the top raw value reach
        ' maxvalue; the clamp below then catches any overshoot.
        res = CInt(Int(minValue + value / (MAX_VALUE - 1) * (maxvalue - minValue)))

        If res < minValue Then
            Return minValue
        ElseIf res > maxvalue Then
            Return maxvalue
        End If

        If Math.Abs(Math.Abs(res) - Math.Abs(center)) < 10 Then
            res = center
        End If

        Return res
    End Function

    ''' <summary>
    ''' With no slider assigned, the raw value is returned unchanged; the same holds for the three
    ''' functions below.
    ''' </summary>
    Private Function AdjustX(ByVal value As Int32) As Int32
        If SliderX Is Nothing Then Return value
        Return Adjust(value, SliderX.Minimum, SliderX.Maximum)
    End Function

    Private Function AdjustY(ByVal value As Int32) As Int32
        If SliderY Is Nothing Then Return value
        Return Adjust(value, SliderY.Minimum, SliderY.Maximum)
    End Function

    Private Function AdjustRudder(ByVal value As Int32) As Int32
        If SliderRudder Is Nothing Then Return value
        Return Adjust(value, SliderRudder.Minimum, SliderRudder.Maximum)
    End Function

    Private Function AdjustThrottle(ByVal value As Int32) As Int32
        If SliderThrottle Is Nothing Then Return value
        Return Adjust(value, SliderThrottle.Minimum, SliderThrottle.Maximum)
    End Function

    ''' <summary>
    ''' Handles each raw position report in this order: inversion, showing the raw values, scaling
    ''' to the sliders, showing the scaled values, and then forwarding them through
    ''' AdjustedPosChanged when allowed.
    ''' </summary>
    Private Sub joystick_PosChange(ByVal sender As Object, ByVal e As AxJKJoystick2.__JKJoystick_PosChangeEvent) Handles joystick.PosChange
        Dim newX, newY, newRudder, newThrottle As Integer

        newX = e.newX
        newY = e.newY
        newRudder = e.newRudder
        newThrottle = e.newThrottle

        ' Inversion mirrors the raw range; for example, 1000 becomes 64535.
        If chkInvertX.Checked Then
            newX = MAX_VALUE - newX
        End If

        If chkInvertY.Checked Then
            newY = MAX_VALUE - newY
        End If

        If chkInvertRudder.Checked Then
            newRudder = MAX_VALUE - newRudder
        End If

        If chkInvertThrottle.Checked Then
            newThrottle = MAX_VALUE - newThrottle
        End If

        lblX.Text = newX.ToString
        lblY.Text = newY.ToString
        lblRudder.Text = newRudder.ToString
        lblThrottle.Text = newThrottle.ToString

        Dim adjustedX As Int32 = AdjustX(newX)
        Dim adjustedY As Int32 = AdjustY(newY)
        Dim adjustedRudder As Int32 = AdjustRudder(newRudder)
        Dim adjustedThrottle As Int32 = AdjustThrottle(newThrottle)

        lblAdjustX.Text = adjustedX.ToString
        lblAdjustY.Text = adjustedY.ToString
        lblAdjustRudder.Text = adjustedRudder.ToString
        lblAdjustThrottle.Text = adjustedThrottle.ToString
        If joystick.CorrectlyConnected Then
            Dim skip As Boolean = False
            ' A report with all four axes at zero is checked on the values before inversion. The
            ' first one starts the watch and is dropped. Later ones are dropped until 500 ms have
            ' passed. At that point the watch is reset and the report is forwarded, and the next
            ' zero report starts the cycle again. So steady zeros get through about once every 500
            ' ms, and any report that is not all zero resets the watch.
            If e.newX = 0 AndAlso e.newY = 0 AndAlso e.newRudder = 0 AndAlso e.newThrottle = 0 Then
                If watch.IsRunning Then
                    If watch.ElapsedMilliseconds < MAX_SKIP_TIME Then
                        skip = True
                    Else
                        watch.Reset()
                    End If
                Else
                    watch.Start()
                    skip = True
                End If
            Else
                watch.Reset()
            End If
            If skip = False Then
                RaiseEvent AdjustedPosChanged(JoystickPositionType.JoysticX, adjustedX)
                RaiseEvent AdjustedPosChanged(JoystickPositionType.JoysticY, adjustedY)
                RaiseEvent AdjustedPosChanged(JoystickPositionType.Rudder, adjustedRudder)
                RaiseEvent AdjustedPosChanged(JoystickPositionType.Throttle, adjustedThrottle)
            End If
        Else
            watch.Reset()
        End If

        ' When the joystick goes from connected to not connected, zero is sent once for every axis
        ' so that listeners are not left holding the last position.
        If wasConnected AndAlso joystick.CorrectlyConnected = False Then
            RaiseEvent AdjustedPosChanged(JoystickPositionType.JoysticX, 0)
            RaiseEvent AdjustedPosChanged(JoystickPositionType.JoysticY, 0)
            RaiseEvent AdjustedPosChanged(JoystickPositionType.Rudder, 0)
            RaiseEvent AdjustedPosChanged(JoystickPositionType.Throttle, 0)
        End If
        ' Remember the state seen by this report, so the next report can detect a disconnect.
        wasConnected = joystick.CorrectlyConnected
    End Sub

    Private Sub frmJoystickConfig_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into a hide. Other close reasons go ahead and reach
        ' FormClosed, which stops the joystick.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    Private Sub frmJoystickConfig_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        ' Errors from stopping the control are ignored during shutdown.
        joystick.TStop()
    End Sub

#End Region

    ''' <summary>
    ''' Assigns a slider to the axis named by posType. Any other value changes nothing.
    ''' </summary>
    Private Sub SetJoystickSlider(ByVal posType As JoystickPositionType, ByVal slider As TrackBar)
        Select Case posType
            Case JoystickPositionType.JoysticX
                SliderX = slider
            Case JoystickPositionType.JoysticY
                SliderY = slider
            Case JoystickPositionType.Rudder
                SliderRudder = slider
            Case JoystickPositionType.Throttle
                SliderThrottle = slider
        End Select
    End Sub

    Private Sub ddlJoystickSlider1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlJoystickSlider1.SelectedIndexChanged
        ' Clears all four slider links and then rebuilds them from both dropdowns. Dropdown 1
        ' always drives trkR2S1 and dropdown 2 drives trkR2S2. SelectedIndex is used directly as
        ' the position type, which relies on each enum value equaling its position in the list
        ' built by StartJoystick.
        SetJoystickSlider(JoystickPositionType.JoysticX, Nothing)
        SetJoystickSlider(JoystickPositionType.JoysticY, Nothing)
        SetJoystickSlider(JoystickPositionType.Rudder, Nothing)
        SetJoystickSlider(JoystickPositionType.Throttle, Nothing)
        If RoborunForm IsNot Nothing Then
            ' The dropdown that just changed is applied last, so if both dropdowns pick the same
            ' axis, its slider wins.
            SetJoystickSlider(ddlJoystickSlider2.SelectedIndex, RoborunForm.trkR2S2)
            SetJoystickSlider(ddlJoystickSlider1.SelectedIndex, RoborunForm.trkR2S1)
        End If
    End Sub

    Private Sub ddlJoystickSlider2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlJoystickSlider2.SelectedIndexChanged
        SetJoystickSlider(JoystickPositionType.JoysticX, Nothing)
        SetJoystickSlider(JoystickPositionType.JoysticY, Nothing)
        SetJoystickSlider(JoystickPositionType.Rudder, Nothing)
        SetJoystickSlider(JoystickPositionType.Throttle, Nothing)
        If RoborunForm IsNot Nothing Then
            ' Same rebuild as above, with dropdown 2 applied last for the same reason.
            SetJoystickSlider(ddlJoystickSlider1.SelectedIndex, RoborunForm.trkR2S1)
            SetJoystickSlider(ddlJoystickSlider2.SelectedIndex, RoborunForm.trkR2S2)
        End If
    End Sub

    ''' <summary>
    ''' The connection state seen by the previous PosChange. It starts False, so no zeroing happens
    ''' before a first connection.
    ''' </summary>
    Dim wasConnected As Boolean = False

    ''' <summary>
    ''' Rescanning on every tick picks up a joystick that is plugged in later, and disables the
    ''' checkbox on the Roborun form when none is found.
    ''' </summary>
    Private Sub timerCheckJoystick_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCheckJoystick.Tick
        ScanJoystickPort()
    End Sub


End Class
