Partial Class Roborun
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Roborun))
        Me.TextBox20.TabIndex = 26
        Me.Button33.Location = New System.Drawing.Point(35, 50)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(35, 19)
        Me.Button33.TabIndex = 20
        Me.Button33.Text = "+"
        Me.Button33.UseVisualStyleBackColor = True
        Me.Button34.Location = New System.Drawing.Point(664, 29)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(35, 19)
        Me.Button34.TabIndex = 20
        Me.Button34.Text = "--"
        Me.Button34.UseVisualStyleBackColor = True
        Me.Button35.Location = New System.Drawing.Point(35, 29)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(35, 19)
        Me.Button35.TabIndex = 20
        Me.Button35.Text = "+"
        Me.Button35.UseVisualStyleBackColor = True
        Me.TrackBar3.Location = New System.Drawing.Point(76, 50)
        Me.TrackBar3.Name = "TrackBar3"
        Me.TrackBar3.Size = New System.Drawing.Size(563, 45)
        Me.TrackBar3.TabIndex = 18
        Me.TrackBar6.Location = New System.Drawing.Point(76, 15)
        Me.TrackBar6.Name = "TrackBar6"
        Me.TrackBar6.Size = New System.Drawing.Size(563, 45)
        Me.TrackBar6.TabIndex = 19
        Me.TrackBar6.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(879, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(19, 13)
        Me.Label31.TabIndex = 29
        Me.Label31.Text = "Clr"
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(830, 19)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(27, 13)
        Me.Label32.TabIndex = 29
        Me.Label32.Text = "Max"
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(783, 19)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 13)
        Me.Label33.TabIndex = 29
        Me.Label33.Text = "Min"
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(734, 19)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(34, 13)
        Me.Label34.TabIndex = 29
        Me.Label34.Text = "Value"
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(621, 19)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(46, 13)
        Me.Label35.TabIndex = 29
        Me.Label35.Text = "Channel"
        Me.Button36.Location = New System.Drawing.Point(890, 297)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(54, 23)
        Me.Button36.TabIndex = 28
        Me.Button36.Text = "Save"
        Me.Button36.UseVisualStyleBackColor = True
        Me.Button37.Location = New System.Drawing.Point(808, 297)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(54, 23)
        Me.Button37.TabIndex = 28
        Me.Button37.Text = "Stop"
        Me.Button37.UseVisualStyleBackColor = True
        Me.Button38.Location = New System.Drawing.Point(748, 297)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(54, 23)
        Me.Button38.TabIndex = 28
        Me.Button38.Text = "Run"
        Me.Button38.UseVisualStyleBackColor = True
        Me.Button39.Location = New System.Drawing.Point(882, 234)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(17, 20)
        Me.Button39.TabIndex = 27
        Me.Button39.UseVisualStyleBackColor = True
        Me.Button40.Location = New System.Drawing.Point(882, 207)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(17, 20)
        Me.Button40.TabIndex = 27
        Me.Button40.UseVisualStyleBackColor = True
        Me.Button41.Location = New System.Drawing.Point(882, 180)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(17, 20)
        Me.Button41.TabIndex = 27
        Me.Button41.UseVisualStyleBackColor = True
        Me.Button42.Location = New System.Drawing.Point(882, 152)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(17, 20)
        Me.Button42.TabIndex = 27
        Me.Button42.UseVisualStyleBackColor = True
        Me.Button43.Location = New System.Drawing.Point(882, 126)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(17, 20)
        Me.Button43.TabIndex = 27
        Me.Button43.UseVisualStyleBackColor = True
        Me.Button44.Location = New System.Drawing.Point(882, 98)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(17, 20)
        Me.Button44.TabIndex = 27
        Me.Button44.UseVisualStyleBackColor = True
        Me.Button45.Location = New System.Drawing.Point(882, 72)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(17, 20)
        Me.Button45.TabIndex = 27
        Me.Button45.UseVisualStyleBackColor = True
        Me.Button46.Location = New System.Drawing.Point(882, 45)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(17, 20)
        Me.Button46.TabIndex = 27
        Me.Button46.UseVisualStyleBackColor = True
        Me.TextBox21.Location = New System.Drawing.Point(833, 234)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(43, 20)
        Me.TextBox21.TabIndex = 24
        Me.TextBox22.Location = New System.Drawing.Point(833, 207)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(43, 20)
        Me.TextBox22.TabIndex = 24
        Me.TextBox23.Location = New System.Drawing.Point(833, 180)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(43, 20)
        Me.TextBox23.TabIndex = 24
        Me.TextBox24.Location = New System.Drawing.Point(833, 152)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(43, 20)
        Me.TextBox24.TabIndex = 24
        Me.TextBox46.Location = New System.Drawing.Point(833, 126)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(43, 20)
        Me.TextBox46.TabIndex = 24
        Me.TextBox47.Location = New System.Drawing.Point(833, 98)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(43, 20)
        Me.TextBox47.TabIndex = 24
        Me.TextBox48.Location = New System.Drawing.Point(833, 72)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(43, 20)
        Me.TextBox48.TabIndex = 24
        Me.TextBox49.Location = New System.Drawing.Point(833, 45)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(43, 20)
        Me.TextBox49.TabIndex = 24
        Me.TextBox50.Location = New System.Drawing.Point(785, 234)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(42, 20)
        Me.TextBox50.TabIndex = 25
        Me.TextBox51.Location = New System.Drawing.Point(785, 207)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(42, 20)
        Me.TextBox51.TabIndex = 25
        Me.TextBox52.Location = New System.Drawing.Point(785, 180)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(42, 20)
        Me.TextBox52.TabIndex = 25
        Me.TextBox53.Location = New System.Drawing.Point(785, 152)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(42, 20)
        Me.TextBox53.TabIndex = 25
        Me.TextBox54.Location = New System.Drawing.Point(785, 126)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(42, 20)
        Me.TextBox54.TabIndex = 25
        Me.TextBox55.Location = New System.Drawing.Point(785, 98)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(42, 20)
        Me.TextBox55.TabIndex = 25
        Me.TextBox56.Location = New System.Drawing.Point(785, 72)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(42, 20)
        Me.TextBox56.TabIndex = 25
        Me.TextBox57.Location = New System.Drawing.Point(785, 45)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(42, 20)
        Me.TextBox57.TabIndex = 25
        Me.TextBox58.Location = New System.Drawing.Point(737, 234)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(42, 20)
        Me.TextBox58.TabIndex = 26
        Me.TextBox59.Location = New System.Drawing.Point(737, 207)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(42, 20)
        Me.TextBox59.TabIndex = 26
        Me.TextBox60.Location = New System.Drawing.Point(737, 180)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(42, 20)
        Me.TextBox60.TabIndex = 26
        Me.TextBox61.Location = New System.Drawing.Point(737, 152)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(42, 20)
        Me.TextBox61.TabIndex = 26
        Me.TextBox62.Location = New System.Drawing.Point(737, 126)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(42, 20)
        Me.TextBox62.TabIndex = 26
        Me.TextBox63.Location = New System.Drawing.Point(737, 98)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(42, 20)
        Me.TextBox63.TabIndex = 26
        Me.TextBox64.Location = New System.Drawing.Point(737, 72)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(42, 20)
        Me.TextBox64.TabIndex = 26
        Me.TextBox65.Location = New System.Drawing.Point(737, 45)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(42, 20)
        Me.TextBox65.TabIndex = 26
        Me.ComboBox17.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.ComboBox17.FormattingEnabled = True
        Me.ComboBox17.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox17.Location = New System.Drawing.Point(622, 233)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox17.TabIndex = 21
        Me.ComboBox17.Text = "Off"
        Me.ComboBox18.ForeColor = System.Drawing.Color.SpringGreen
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox18.Location = New System.Drawing.Point(622, 206)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox18.TabIndex = 22
        Me.ComboBox18.Text = "Off"
        Me.ComboBox19.ForeColor = System.Drawing.Color.OliveDrab
        Me.ComboBox19.FormattingEnabled = True
        Me.ComboBox19.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox19.Location = New System.Drawing.Point(622, 179)
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox19.TabIndex = 23
        Me.ComboBox19.Text = "Off"
        Me.ComboBox20.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox20.Location = New System.Drawing.Point(622, 152)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox20.TabIndex = 17
        Me.ComboBox20.Text = "Off"
        Me.ComboBox21.ForeColor = System.Drawing.Color.DarkOrange
        Me.ComboBox21.FormattingEnabled = True
        Me.ComboBox21.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox21.Location = New System.Drawing.Point(622, 125)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox21.TabIndex = 16
        Me.ComboBox21.Text = "Off"
        Me.ComboBox22.ForeColor = System.Drawing.Color.SaddleBrown
        Me.ComboBox22.FormattingEnabled = True
        Me.ComboBox22.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox22.Location = New System.Drawing.Point(622, 98)
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox22.TabIndex = 18
        Me.ComboBox22.Text = "Off"
        Me.ComboBox23.ForeColor = System.Drawing.Color.Salmon
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox23.Location = New System.Drawing.Point(622, 71)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox23.TabIndex = 20
        Me.ComboBox23.Text = "Off"
        Me.ComboBox24.ForeColor = System.Drawing.Color.Red
        Me.ComboBox24.FormattingEnabled = True
        Me.ComboBox24.Items.AddRange(New Object() {"Off", "Amps 1", "Amps 2", "Batt Volt", "Temp 1", "Temp 2"})
        Me.ComboBox24.Location = New System.Drawing.Point(622, 44)
        Me.ComboBox24.Name = "ComboBox24"
        Me.ComboBox24.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox24.TabIndex = 19
        Me.ComboBox24.Text = "Off"
        Me.RadioButton53.AutoSize = True
        Me.RadioButton53.Location = New System.Drawing.Point(416, 21)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton53.TabIndex = 4
        Me.RadioButton53.TabStop = True
        Me.RadioButton53.Text = "9"
        Me.RadioButton53.UseVisualStyleBackColor = True
        Me.RadioButton54.AutoSize = True
        Me.RadioButton54.Location = New System.Drawing.Point(366, 21)
        Me.RadioButton54.Name = "RadioButton54"
        Me.RadioButton54.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton54.TabIndex = 4
        Me.RadioButton54.TabStop = True
        Me.RadioButton54.Text = "8"
        Me.RadioButton54.UseVisualStyleBackColor = True
        Me.RadioButton55.AutoSize = True
        Me.RadioButton55.Location = New System.Drawing.Point(316, 21)
        Me.RadioButton55.Name = "RadioButton55"
        Me.RadioButton55.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton55.TabIndex = 4
        Me.RadioButton55.TabStop = True
        Me.RadioButton55.Text = "7"
        Me.RadioButton55.UseVisualStyleBackColor = True
        Me.RadioButton56.AutoSize = True
        Me.RadioButton56.Location = New System.Drawing.Point(266, 21)
        Me.RadioButton56.Name = "RadioButton56"
        Me.RadioButton56.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton56.TabIndex = 4
        Me.RadioButton56.TabStop = True
        Me.RadioButton56.Text = "6"
        Me.RadioButton56.UseVisualStyleBackColor = True
        Me.RadioButton57.AutoSize = True
        Me.RadioButton57.Location = New System.Drawing.Point(216, 21)
        Me.RadioButton57.Name = "RadioButton57"
        Me.RadioButton57.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton57.TabIndex = 4
        Me.RadioButton57.TabStop = True
        Me.RadioButton57.Text = "5"
        Me.RadioButton57.UseVisualStyleBackColor = True
        Me.RadioButton58.AutoSize = True
        Me.RadioButton58.Location = New System.Drawing.Point(166, 21)
        Me.RadioButton58.Name = "RadioButton58"
        Me.RadioButton58.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton58.TabIndex = 4
        Me.RadioButton58.TabStop = True
        Me.RadioButton58.Text = "4"
        Me.RadioButton58.UseVisualStyleBackColor = True
        Me.RadioButton59.AutoSize = True
        Me.RadioButton59.Location = New System.Drawing.Point(116, 21)
        Me.RadioButton59.Name = "RadioButton59"
        Me.RadioButton59.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton59.TabIndex = 4
        Me.RadioButton59.TabStop = True
        Me.RadioButton59.Text = "3"
        Me.RadioButton59.UseVisualStyleBackColor = True
        Me.RadioButton60.AutoSize = True
        Me.RadioButton60.Location = New System.Drawing.Point(66, 21)
        Me.RadioButton60.Name = "RadioButton60"
        Me.RadioButton60.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton60.TabIndex = 4
        Me.RadioButton60.TabStop = True
        Me.RadioButton60.Text = "2"
        Me.RadioButton60.UseVisualStyleBackColor = True
        Me.RadioButton61.AutoSize = True
        Me.RadioButton61.Location = New System.Drawing.Point(16, 21)
        Me.RadioButton61.Name = "RadioButton61"
        Me.RadioButton61.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton61.TabIndex = 4
        Me.RadioButton61.TabStop = True
        Me.RadioButton61.Text = "1"
        Me.RadioButton61.UseVisualStyleBackColor = True
        Me.RadioButton84.AutoSize = True
        Me.RadioButton84.Location = New System.Drawing.Point(415, 16)
        Me.RadioButton84.Name = "RadioButton84"
        Me.RadioButton84.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton84.TabIndex = 4
        Me.RadioButton84.TabStop = True
        Me.RadioButton84.Text = "8"
        Me.RadioButton84.UseVisualStyleBackColor = True
        Me.RadioButton85.AutoSize = True
        Me.RadioButton85.Location = New System.Drawing.Point(358, 16)
        Me.RadioButton85.Name = "RadioButton85"
        Me.RadioButton85.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton85.TabIndex = 4
        Me.RadioButton85.TabStop = True
        Me.RadioButton85.Text = "7"
        Me.RadioButton85.UseVisualStyleBackColor = True
        Me.RadioButton86.AutoSize = True
        Me.RadioButton86.Location = New System.Drawing.Point(301, 16)
        Me.RadioButton86.Name = "RadioButton86"
        Me.RadioButton86.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton86.TabIndex = 4
        Me.RadioButton86.TabStop = True
        Me.RadioButton86.Text = "6"
        Me.RadioButton86.UseVisualStyleBackColor = True
        Me.RadioButton87.AutoSize = True
        Me.RadioButton87.Location = New System.Drawing.Point(244, 16)
        Me.RadioButton87.Name = "RadioButton87"
        Me.RadioButton87.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton87.TabIndex = 4
        Me.RadioButton87.TabStop = True
        Me.RadioButton87.Text = "5"
        Me.RadioButton87.UseVisualStyleBackColor = True
        Me.RadioButton88.AutoSize = True
        Me.RadioButton88.Location = New System.Drawing.Point(187, 16)
        Me.RadioButton88.Name = "RadioButton88"
        Me.RadioButton88.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton88.TabIndex = 4
        Me.RadioButton88.TabStop = True
        Me.RadioButton88.Text = "4"
        Me.RadioButton88.UseVisualStyleBackColor = True
        Me.RadioButton89.AutoSize = True
        Me.RadioButton89.Location = New System.Drawing.Point(130, 16)
        Me.RadioButton89.Name = "RadioButton89"
        Me.RadioButton89.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton89.TabIndex = 4
        Me.RadioButton89.TabStop = True
        Me.RadioButton89.Text = "3"
        Me.RadioButton89.UseVisualStyleBackColor = True
        Me.RadioButton90.AutoSize = True
        Me.RadioButton90.Location = New System.Drawing.Point(73, 16)
        Me.RadioButton90.Name = "RadioButton90"
        Me.RadioButton90.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton90.TabIndex = 4
        Me.RadioButton90.TabStop = True
        Me.RadioButton90.Text = "2"
        Me.RadioButton90.UseVisualStyleBackColor = True
        Me.RadioButton91.AutoSize = True
        Me.RadioButton91.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton91.Name = "RadioButton91"
        Me.RadioButton91.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton91.TabIndex = 4
        Me.RadioButton91.TabStop = True
        Me.RadioButton91.Text = "1"
        Me.RadioButton91.UseVisualStyleBackColor = True
        Me.Button47.Location = New System.Drawing.Point(636, 50)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(31, 19)
        Me.Button47.TabIndex = 20
        Me.Button47.Text = "-"
        Me.Button47.UseVisualStyleBackColor = True
        Me.Button48.Location = New System.Drawing.Point(636, 29)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(31, 19)
        Me.Button48.TabIndex = 20
        Me.Button48.Text = "-"
        Me.Button48.UseVisualStyleBackColor = True
        Me.Button49.Location = New System.Drawing.Point(7, 50)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(31, 19)
        Me.Button49.TabIndex = 20
        Me.Button49.Text = "++"
        Me.Button49.UseVisualStyleBackColor = True
        Me.Button50.Location = New System.Drawing.Point(7, 29)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(31, 19)
        Me.Button50.TabIndex = 20
        Me.Button50.Text = "++"
        Me.Button50.UseVisualStyleBackColor = True
        Me.Button51.Location = New System.Drawing.Point(833, 50)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(29, 19)
        Me.Button51.TabIndex = 20
        Me.Button51.Text = "Go"
        Me.Button51.UseVisualStyleBackColor = True
        Me.Button52.Location = New System.Drawing.Point(705, 50)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(52, 19)
        Me.Button52.TabIndex = 20
        Me.Button52.Text = "Stop"
        Me.Button52.UseVisualStyleBackColor = True
        Me.Button53.Location = New System.Drawing.Point(833, 29)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(29, 19)
        Me.Button53.TabIndex = 20
        Me.Button53.Text = "Go"
        Me.Button53.UseVisualStyleBackColor = True
        Me.TextBox66.Location = New System.Drawing.Point(772, 50)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(55, 20)
        Me.TextBox66.TabIndex = 26
        Me.Button54.Location = New System.Drawing.Point(705, 29)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(52, 19)
        Me.Button54.TabIndex = 20
        Me.Button54.Text = "Stop"
        Me.Button54.UseVisualStyleBackColor = True
        Me.Button55.Location = New System.Drawing.Point(664, 50)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(35, 19)
        Me.Button55.TabIndex = 20
        Me.Button55.Text = "--"
        Me.Button55.UseVisualStyleBackColor = True
        Me.TextBox67.Location = New System.Drawing.Point(772, 29)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(55, 20)
        Me.TextBox67.TabIndex = 26
        Me.Button56.Location = New System.Drawing.Point(35, 50)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(35, 19)
        Me.Button56.TabIndex = 20
        Me.Button56.Text = "+"
        Me.Button56.UseVisualStyleBackColor = True
        Me.Button57.Location = New System.Drawing.Point(664, 29)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(35, 19)
        Me.Button57.TabIndex = 20
        Me.Button57.Text = "--"
        Me.Button57.UseVisualStyleBackColor = True
        Me.Button58.Location = New System.Drawing.Point(35, 29)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(35, 19)
        Me.Button58.TabIndex = 20
        Me.Button58.Text = "+"
        Me.Button58.UseVisualStyleBackColor = True
        Me.TrackBar7.Location = New System.Drawing.Point(76, 50)
        Me.TrackBar7.Name = "TrackBar7"
        Me.TrackBar7.Size = New System.Drawing.Size(563, 45)
        Me.TrackBar7.TabIndex = 18
        Me.TrackBar8.Location = New System.Drawing.Point(76, 15)
        Me.TrackBar8.Name = "TrackBar8"
        Me.TrackBar8.Size = New System.Drawing.Size(563, 45)
        Me.TrackBar8.TabIndex = 19
        Me.TrackBar8.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(65, 152)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(13, 13)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "6"
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(65, 126)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(13, 13)
        Me.Label42.TabIndex = 1
        Me.Label42.Text = "5"
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(65, 100)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(13, 13)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "4"
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(65, 74)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(13, 13)
        Me.Label44.TabIndex = 1
        Me.Label44.Text = "3"
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(65, 48)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(13, 13)
        Me.Label45.TabIndex = 1
        Me.Label45.Text = "2"
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(65, 22)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(13, 13)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "1"
        Me.TextBox94.Location = New System.Drawing.Point(96, 149)
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Size = New System.Drawing.Size(79, 20)
        Me.TextBox94.TabIndex = 0
        Me.TextBox95.Location = New System.Drawing.Point(96, 123)
        Me.TextBox95.Name = "TextBox95"
        Me.TextBox95.Size = New System.Drawing.Size(79, 20)
        Me.TextBox95.TabIndex = 0
        Me.TextBox96.Location = New System.Drawing.Point(96, 97)
        Me.TextBox96.Name = "TextBox96"
        Me.TextBox96.Size = New System.Drawing.Size(79, 20)
        Me.TextBox96.TabIndex = 0
        Me.TextBox97.Location = New System.Drawing.Point(96, 19)
        Me.TextBox97.Name = "TextBox97"
        Me.TextBox97.Size = New System.Drawing.Size(79, 20)
        Me.TextBox97.TabIndex = 0
        Me.TextBox98.Location = New System.Drawing.Point(96, 45)
        Me.TextBox98.Name = "TextBox98"
        Me.TextBox98.Size = New System.Drawing.Size(79, 20)
        Me.TextBox98.TabIndex = 0
        Me.TextBox99.Location = New System.Drawing.Point(96, 71)
        Me.TextBox99.Name = "TextBox99"
        Me.TextBox99.Size = New System.Drawing.Size(79, 20)
        Me.TextBox99.TabIndex = 0
        Me.dlgLoadProfile.FileName = "Profile.xml"
        Me.dlgLoadProfile.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
        Me.dlgLoadProfile.Title = "Load Profile"
        Me.dlgSaveProfile.DefaultExt = "*.xml"
        Me.dlgSaveProfile.FileName = "Profile.xml"
        Me.dlgSaveProfile.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
        Me.dlgSaveProfile.Title = "Save Profile"
        Me.chkWorkOffline.AutoSize = True
        Me.chkWorkOffline.Location = New System.Drawing.Point(828, 7)
        Me.chkWorkOffline.Name = "chkWorkOffline"
        Me.chkWorkOffline.Size = New System.Drawing.Size(86, 17)
        Me.chkWorkOffline.TabIndex = 7
        Me.chkWorkOffline.Text = "Work Offline"
        Me.chkWorkOffline.UseVisualStyleBackColor = True
        Me.ddlPowerBoard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlPowerBoard.FormattingEnabled = True
        Me.ddlPowerBoard.Location = New System.Drawing.Point(828, 27)
        Me.ddlPowerBoard.Name = "ddlPowerBoard"
        Me.ddlPowerBoard.Size = New System.Drawing.Size(110, 21)
        Me.ddlPowerBoard.TabIndex = 8
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(733, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Controller Model:"
        Me.timerCheckController.Interval = 1000
        Me.workerSaveToController.WorkerReportsProgress = True
        Me.workerSaveToController.WorkerSupportsCancellation = True
        Me.timerCheckDataStream.Interval = 1000
        Me.timerMotorCommand.Enabled = True
        Me.timerDInOut.Interval = 50
        Me.ilStop.ImageStream = CType(resources.GetObject("ilStop.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilStop.TransparentColor = System.Drawing.Color.Transparent
        Me.ilStop.Images.SetKeyName(0, "Ready")
        Me.ilStop.Images.SetKeyName(1, "Stopped")
        Me.ilStop.Images.SetKeyName(2, "Disabled")
        Me.stripStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblPortsList, Me.lblPortStatus, Me.lblFID, Me.lblDeviceStatus})
        Me.stripStatus.Location = New System.Drawing.Point(0, 807)
        Me.stripStatus.Name = "stripStatus"
        Me.stripStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.stripStatus.Size = New System.Drawing.Size(1034, 24)
        Me.stripStatus.SizingGrip = False
        Me.stripStatus.TabIndex = 25
        Me.stripStatus.Text = "StatusStrip1"
        Me.lblPortsList.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblPortsList.Name = "lblPortsList"
        Me.lblPortsList.Size = New System.Drawing.Size(750, 19)
        Me.lblPortsList.Spring = True
        Me.lblPortsList.Text = "Found: COM1 COM7"
        Me.lblPortsList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPortStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblPortStatus.Name = "lblPortStatus"
        Me.lblPortStatus.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblPortStatus.Size = New System.Drawing.Size(98, 19)
        Me.lblPortStatus.Text = "COM1 is Open"
        Me.lblPortStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFID.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblFID.Name = "lblFID"
        Me.lblFID.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblFID.Size = New System.Drawing.Size(90, 19)
        Me.lblFID.Text = firmwarePrefix
        Me.lblFID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDeviceStatus.Image = CType(resources.GetObject("lblDeviceStatus.Image"), System.Drawing.Image)
        Me.lblDeviceStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDeviceStatus.Name = "lblDeviceStatus"
        Me.lblDeviceStatus.Size = New System.Drawing.Size(81, 19)
        Me.lblDeviceStatus.Text = "Connected"
        Me.lblDeviceStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.workerLoadFromController.WorkerReportsProgress = True
        Me.workerLoadFromController.WorkerSupportsCancellation = True
        Me.lblApplicationTitle.AutoSize = True
        Me.lblApplicationTitle.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblApplicationTitle.Location = New System.Drawing.Point(304, 12)
        Me.lblApplicationTitle.Name = "lblApplicationTitle"
        Me.lblApplicationTitle.Size = New System.Drawing.Size(175, 26)
        Me.lblApplicationTitle.TabIndex = 1
        Me.lblApplicationTitle.Text = "Application Title"
        Me.lblRevision.AutoSize = True
        Me.lblRevision.Location = New System.Drawing.Point(307, 38)
        Me.lblRevision.Name = "lblRevision"
        Me.lblRevision.Size = New System.Drawing.Size(88, 13)
        Me.lblRevision.TabIndex = 2
        Me.lblRevision.Text = "Rev {0}.{1}. {2}"
        Me.btnViewPinout.BackColor = System.Drawing.Color.White
        Me.btnViewPinout.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnViewPinout.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnViewPinout.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnViewPinout.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnViewPinout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewPinout.Location = New System.Drawing.Point(569, 6)
        Me.btnViewPinout.Name = "btnViewPinout"
        Me.btnViewPinout.Size = New System.Drawing.Size(159, 23)
        Me.btnViewPinout.TabIndex = 3
        Me.btnViewPinout.Text = "View Pinout..."
        Me.btnViewPinout.UseVisualStyleBackColor = False
        Me.workerDownloadCode.WorkerReportsProgress = True
        Me.workerDownloadCode.WorkerSupportsCancellation = True
        Me.timerChangeList.Interval = 2000
        Me.timerRevision.Interval = 200
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(533, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Script:"
        Me.btnRun.BackColor = System.Drawing.Color.White
        Me.btnRun.Enabled = False
        Me.btnRun.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnRun.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRun.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRun.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRun.Location = New System.Drawing.Point(569, 30)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(53, 23)
        Me.btnRun.TabIndex = 5
        Me.btnRun.Text = "Run"
        Me.btnRun.UseVisualStyleBackColor = False
        Me.btnStop.BackColor = System.Drawing.Color.White
        Me.btnStop.Enabled = False
        Me.btnStop.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnStop.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnStop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStop.Location = New System.Drawing.Point(622, 30)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(53, 23)
        Me.btnStop.TabIndex = 6
        Me.btnStop.Text = "Pause"
        Me.btnStop.UseVisualStyleBackColor = False
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(733, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "COM Port:"
        Me.ddlComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlComPort.FormattingEnabled = True
        Me.ddlComPort.Location = New System.Drawing.Point(828, 49)
        Me.ddlComPort.Name = "ddlComPort"
        Me.ddlComPort.Size = New System.Drawing.Size(110, 21)
        Me.ddlComPort.TabIndex = 9
        Me.btnRestart.BackColor = System.Drawing.Color.White
        Me.btnRestart.Enabled = False
        Me.btnRestart.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnRestart.FlatAppearance.CheckedBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRestart.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRestart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.btnRestart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestart.Location = New System.Drawing.Point(675, 30)
        Me.btnRestart.Name = "btnRestart"
        Me.btnRestart.Size = New System.Drawing.Size(53, 23)
        Me.btnRestart.TabIndex = 6
        Me.btnRestart.Text = "Restart"
        Me.btnRestart.UseVisualStyleBackColor = False
        Me.btnEmergencyStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEmergencyStop.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEmergencyStop.Enabled = False
        Me.btnEmergencyStop.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnEmergencyStop.FlatAppearance.BorderSize = 0
        Me.btnEmergencyStop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnEmergencyStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnEmergencyStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmergencyStop.ImageKey = "Ready"
        Me.btnEmergencyStop.ImageList = Me.ilStop
        Me.btnEmergencyStop.Location = New System.Drawing.Point(950, 6)
        Me.btnEmergencyStop.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEmergencyStop.Name = "btnEmergencyStop"
        Me.btnEmergencyStop.Size = New System.Drawing.Size(75, 69)
        Me.btnEmergencyStop.TabIndex = 10
        Me.btnEmergencyStop.UseVisualStyleBackColor = True
        Me.LogoBox.Location = New System.Drawing.Point(5, 12)
        Me.LogoBox.Name = "LogoBox"
        Me.LogoBox.Size = New System.Drawing.Size(293, 47)
        Me.LogoBox.TabIndex = 23
        Me.LogoBox.TabStop = False
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHelp.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnHelp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Image = My.Resources.Resources.Help24
        Me.btnHelp.Location = New System.Drawing.Point(536, 5)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(27, 27)
        Me.btnHelp.TabIndex = 26
        Me.btnHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnHelp, "User's Manual")
        Me.btnHelp.UseVisualStyleBackColor = True
        Me.timerUpdateLog.Enabled = True
        Me.AxStrip1.Location = New System.Drawing.Point(30, 6)
        Me.AxStrip1.Name = "AxStrip1"
        Me.AxStrip1.OcxState = CType(resources.GetObject("AxStrip1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxStrip1.Size = New System.Drawing.Size(600, 312)
        Me.AxStrip1.TabIndex = 3
        Me.AxStrip3.Location = New System.Drawing.Point(7, 19)
        Me.AxStrip3.Name = "AxStrip3"
        Me.AxStrip3.OcxState = CType(resources.GetObject("AxStrip3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxStrip3.Size = New System.Drawing.Size(556, 290)
        Me.AxStrip3.TabIndex = 15
        Me.device.CheckInterval = 250
        Me.device.ReadInterval = 10
        Me.device.SuspendDiscovery = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1034, 831)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnRestart)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnViewPinout)
        Me.Controls.Add(Me.stripStatus)
        Me.Controls.Add(Me.btnEmergencyStop)
        Me.Controls.Add(Me.LogoBox)
        Me.Controls.Add(Me.ddlComPort)
        Me.Controls.Add(Me.ddlPowerBoard)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkWorkOffline)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblRevision)
        Me.Controls.Add(Me.lblApplicationTitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tabMain)
        Me.KeyPreview = True
        Me.Name = "Roborun"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Motor Contorl Utility"
        CType(Me.treeControlBoard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.TabConfig.ResumeLayout(False)
        Me.TabConfig.PerformLayout()
        CType(Me.picExpandAll2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExpandAll1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCollapseAll2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCollapseAll1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.treePowerBoard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabRun.ResumeLayout(False)
        Me.pnlInputOutput.ResumeLayout(False)
        Me.pnlInputOutput.PerformLayout()
        Me.grpMotorStatus.ResumeLayout(False)
        Me.pnlMotor3.ResumeLayout(False)
        Me.pnlMotor3.PerformLayout()
        Me.pnlMotor2.ResumeLayout(False)
        Me.pnlMotor2.PerformLayout()
        Me.pnlMotor1.ResumeLayout(False)
        Me.pnlMotor1.PerformLayout()
        Me.RCB200DOutputs.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.RCB200AInputs.ResumeLayout(False)
        Me.RCB200DInputs.ResumeLayout(False)
        Me.PulseBoxR2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.R2CommandBox.ResumeLayout(False)
        Me.R2CommandBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.trkR2S3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkR2S2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkR2S1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChartBox.ResumeLayout(False)
        Me.pnlR2FeederContainer.ResumeLayout(False)
        Me.pnlR2ChartContainer.ResumeLayout(False)
        CType(Me.chartDevice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabConsole.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.tpDiagnostics.ResumeLayout(False)
        Me.tpSyntax.ResumeLayout(False)
        Me.tpSdCard.ResumeLayout(False)
        CType(Me.TrackBar5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stripStatus.ResumeLayout(False)
        Me.stripStatus.PerformLayout()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxStrip3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
