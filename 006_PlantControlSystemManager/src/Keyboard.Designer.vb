<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Keyboard
    Inherits KeyInputBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkRShift = New System.Windows.Forms.CheckBox()
        Me.chkLShift = New System.Windows.Forms.CheckBox()
        Me.chkCaps = New System.Windows.Forms.CheckBox()
        Me.but71 = New System.Windows.Forms.Button()
        Me.but66 = New System.Windows.Forms.Button()
        Me.but65 = New System.Windows.Forms.Button()
        Me.but64 = New System.Windows.Forms.Button()
        Me.but63 = New System.Windows.Forms.Button()
        Me.but62 = New System.Windows.Forms.Button()
        Me.but61 = New System.Windows.Forms.Button()
        Me.but60 = New System.Windows.Forms.Button()
        Me.but59 = New System.Windows.Forms.Button()
        Me.but58 = New System.Windows.Forms.Button()
        Me.but57 = New System.Windows.Forms.Button()
        Me.butEnter = New System.Windows.Forms.Button()
        Me.but54 = New System.Windows.Forms.Button()
        Me.but53 = New System.Windows.Forms.Button()
        Me.but52 = New System.Windows.Forms.Button()
        Me.but51 = New System.Windows.Forms.Button()
        Me.but50 = New System.Windows.Forms.Button()
        Me.but49 = New System.Windows.Forms.Button()
        Me.but48 = New System.Windows.Forms.Button()
        Me.but47 = New System.Windows.Forms.Button()
        Me.but46 = New System.Windows.Forms.Button()
        Me.but45 = New System.Windows.Forms.Button()
        Me.but44 = New System.Windows.Forms.Button()
        Me.but42 = New System.Windows.Forms.Button()
        Me.but41 = New System.Windows.Forms.Button()
        Me.but40 = New System.Windows.Forms.Button()
        Me.but39 = New System.Windows.Forms.Button()
        Me.but38 = New System.Windows.Forms.Button()
        Me.but37 = New System.Windows.Forms.Button()
        Me.but36 = New System.Windows.Forms.Button()
        Me.but35 = New System.Windows.Forms.Button()
        Me.but34 = New System.Windows.Forms.Button()
        Me.but33 = New System.Windows.Forms.Button()
        Me.but32 = New System.Windows.Forms.Button()
        Me.but31 = New System.Windows.Forms.Button()
        Me.but30 = New System.Windows.Forms.Button()
        Me.butBackspace = New System.Windows.Forms.Button()
        Me.but27 = New System.Windows.Forms.Button()
        Me.but26 = New System.Windows.Forms.Button()
        Me.but25 = New System.Windows.Forms.Button()
        Me.but24 = New System.Windows.Forms.Button()
        Me.but23 = New System.Windows.Forms.Button()
        Me.but22 = New System.Windows.Forms.Button()
        Me.but21 = New System.Windows.Forms.Button()
        Me.but20 = New System.Windows.Forms.Button()
        Me.but19 = New System.Windows.Forms.Button()
        Me.but18 = New System.Windows.Forms.Button()
        Me.but17 = New System.Windows.Forms.Button()
        Me.but16 = New System.Windows.Forms.Button()
        Me.butTab = New System.Windows.Forms.Button()
        Me.but15 = New System.Windows.Forms.Button()
        Me.tlpLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkRShift
        '
        Me.chkRShift.Appearance = System.Windows.Forms.Appearance.Button
        Me.tlpLayout.SetColumnSpan(Me.chkRShift, 11)
        Me.chkRShift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkRShift.Location = New System.Drawing.Point(686, 195)
        Me.chkRShift.Margin = New System.Windows.Forms.Padding(0)
        Me.chkRShift.Name = "chkRShift"
        Me.chkRShift.Size = New System.Drawing.Size(202, 65)
        Me.chkRShift.TabIndex = 129
        Me.chkRShift.Tag = "67"
        Me.chkRShift.Text = "SHIFT"
        Me.chkRShift.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkRShift.UseVisualStyleBackColor = True
        '
        'chkLShift
        '
        Me.chkLShift.Appearance = System.Windows.Forms.Appearance.Button
        Me.tlpLayout.SetColumnSpan(Me.chkLShift, 9)
        Me.chkLShift.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkLShift.Location = New System.Drawing.Point(0, 195)
        Me.chkLShift.Margin = New System.Windows.Forms.Padding(0)
        Me.chkLShift.Name = "chkLShift"
        Me.chkLShift.Size = New System.Drawing.Size(126, 65)
        Me.chkLShift.TabIndex = 118
        Me.chkLShift.Tag = "56"
        Me.chkLShift.Text = "SHIFT"
        Me.chkLShift.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkLShift.UseVisualStyleBackColor = True
        '
        'chkCaps
        '
        Me.chkCaps.Appearance = System.Windows.Forms.Appearance.Button
        Me.tlpLayout.SetColumnSpan(Me.chkCaps, 7)
        Me.chkCaps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkCaps.Location = New System.Drawing.Point(0, 130)
        Me.chkCaps.Margin = New System.Windows.Forms.Padding(0)
        Me.chkCaps.Name = "chkCaps"
        Me.chkCaps.Size = New System.Drawing.Size(98, 65)
        Me.chkCaps.TabIndex = 105
        Me.chkCaps.Tag = "43"
        Me.chkCaps.Text = "CAPS"
        Me.chkCaps.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkCaps.UseVisualStyleBackColor = True
        '
        'but71
        '
        Me.tlpLayout.SetColumnSpan(Me.but71, 60)
        Me.but71.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but71.Location = New System.Drawing.Point(0, 260)
        Me.but71.Margin = New System.Windows.Forms.Padding(0)
        Me.but71.Name = "but71"
        Me.but71.Size = New System.Drawing.Size(888, 68)
        Me.but71.TabIndex = 133
        Me.but71.Tag = "71"
        Me.but71.Text = " "
        Me.but71.UseVisualStyleBackColor = True
        '
        'but66
        '
        Me.tlpLayout.SetColumnSpan(Me.but66, 4)
        Me.but66.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but66.Location = New System.Drawing.Point(630, 195)
        Me.but66.Margin = New System.Windows.Forms.Padding(0)
        Me.but66.Name = "but66"
        Me.but66.Size = New System.Drawing.Size(56, 65)
        Me.but66.TabIndex = 128
        Me.but66.Tag = "66"
        Me.but66.Text = "/"
        Me.but66.UseVisualStyleBackColor = True
        '
        'but65
        '
        Me.tlpLayout.SetColumnSpan(Me.but65, 4)
        Me.but65.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but65.Location = New System.Drawing.Point(574, 195)
        Me.but65.Margin = New System.Windows.Forms.Padding(0)
        Me.but65.Name = "but65"
        Me.but65.Size = New System.Drawing.Size(56, 65)
        Me.but65.TabIndex = 127
        Me.but65.Tag = "65"
        Me.but65.Text = "."
        Me.but65.UseVisualStyleBackColor = True
        '
        'but64
        '
        Me.tlpLayout.SetColumnSpan(Me.but64, 4)
        Me.but64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but64.Location = New System.Drawing.Point(518, 195)
        Me.but64.Margin = New System.Windows.Forms.Padding(0)
        Me.but64.Name = "but64"
        Me.but64.Size = New System.Drawing.Size(56, 65)
        Me.but64.TabIndex = 126
        Me.but64.Tag = "64"
        Me.but64.Text = ","
        Me.but64.UseVisualStyleBackColor = True
        '
        'but63
        '
        Me.tlpLayout.SetColumnSpan(Me.but63, 4)
        Me.but63.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but63.Location = New System.Drawing.Point(462, 195)
        Me.but63.Margin = New System.Windows.Forms.Padding(0)
        Me.but63.Name = "but63"
        Me.but63.Size = New System.Drawing.Size(56, 65)
        Me.but63.TabIndex = 125
        Me.but63.Tag = "63"
        Me.but63.Text = "m"
        Me.but63.UseVisualStyleBackColor = True
        '
        'but62
        '
        Me.tlpLayout.SetColumnSpan(Me.but62, 4)
        Me.but62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but62.Location = New System.Drawing.Point(406, 195)
        Me.but62.Margin = New System.Windows.Forms.Padding(0)
        Me.but62.Name = "but62"
        Me.but62.Size = New System.Drawing.Size(56, 65)
        Me.but62.TabIndex = 124
        Me.but62.Tag = "62"
        Me.but62.Text = "n"
        Me.but62.UseVisualStyleBackColor = True
        '
        'but61
        '
        Me.tlpLayout.SetColumnSpan(Me.but61, 4)
        Me.but61.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but61.Location = New System.Drawing.Point(350, 195)
        Me.but61.Margin = New System.Windows.Forms.Padding(0)
        Me.but61.Name = "but61"
        Me.but61.Size = New System.Drawing.Size(56, 65)
        Me.but61.TabIndex = 123
        Me.but61.Tag = "61"
        Me.but61.Text = "b"
        Me.but61.UseVisualStyleBackColor = True
        '
        'but60
        '
        Me.tlpLayout.SetColumnSpan(Me.but60, 4)
        Me.but60.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but60.Location = New System.Drawing.Point(294, 195)
        Me.but60.Margin = New System.Windows.Forms.Padding(0)
        Me.but60.Name = "but60"
        Me.but60.Size = New System.Drawing.Size(56, 65)
        Me.but60.TabIndex = 122
        Me.but60.Tag = "60"
        Me.but60.Text = "v"
        Me.but60.UseVisualStyleBackColor = True
        '
        'but59
        '
        Me.tlpLayout.SetColumnSpan(Me.but59, 4)
        Me.but59.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but59.Location = New System.Drawing.Point(238, 195)
        Me.but59.Margin = New System.Windows.Forms.Padding(0)
        Me.but59.Name = "but59"
        Me.but59.Size = New System.Drawing.Size(56, 65)
        Me.but59.TabIndex = 121
        Me.but59.Tag = "59"
        Me.but59.Text = "c"
        Me.but59.UseVisualStyleBackColor = True
        '
        'but58
        '
        Me.tlpLayout.SetColumnSpan(Me.but58, 4)
        Me.but58.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but58.Location = New System.Drawing.Point(182, 195)
        Me.but58.Margin = New System.Windows.Forms.Padding(0)
        Me.but58.Name = "but58"
        Me.but58.Size = New System.Drawing.Size(56, 65)
        Me.but58.TabIndex = 120
        Me.but58.Tag = "58"
        Me.but58.Text = "x"
        Me.but58.UseVisualStyleBackColor = True
        '
        'but57
        '
        Me.tlpLayout.SetColumnSpan(Me.but57, 4)
        Me.but57.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but57.Location = New System.Drawing.Point(126, 195)
        Me.but57.Margin = New System.Windows.Forms.Padding(0)
        Me.but57.Name = "but57"
        Me.but57.Size = New System.Drawing.Size(56, 65)
        Me.but57.TabIndex = 119
        Me.but57.Tag = "57"
        Me.but57.Text = "z"
        Me.but57.UseVisualStyleBackColor = True
        '
        'butEnter
        '
        Me.tlpLayout.SetColumnSpan(Me.butEnter, 9)
        Me.butEnter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butEnter.Location = New System.Drawing.Point(714, 130)
        Me.butEnter.Margin = New System.Windows.Forms.Padding(0)
        Me.butEnter.Name = "butEnter"
        Me.butEnter.Size = New System.Drawing.Size(174, 65)
        Me.butEnter.TabIndex = 117
        Me.butEnter.Tag = "55"
        Me.butEnter.Text = "Enter"
        Me.butEnter.UseVisualStyleBackColor = True
        '
        'but54
        '
        Me.tlpLayout.SetColumnSpan(Me.but54, 4)
        Me.but54.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but54.Location = New System.Drawing.Point(658, 130)
        Me.but54.Margin = New System.Windows.Forms.Padding(0)
        Me.but54.Name = "but54"
        Me.but54.Size = New System.Drawing.Size(56, 65)
        Me.but54.TabIndex = 116
        Me.but54.Tag = "54"
        Me.but54.Text = "'"
        Me.but54.UseVisualStyleBackColor = True
        '
        'but53
        '
        Me.tlpLayout.SetColumnSpan(Me.but53, 4)
        Me.but53.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but53.Location = New System.Drawing.Point(602, 130)
        Me.but53.Margin = New System.Windows.Forms.Padding(0)
        Me.but53.Name = "but53"
        Me.but53.Size = New System.Drawing.Size(56, 65)
        Me.but53.TabIndex = 115
        Me.but53.Tag = "53"
        Me.but53.Text = ";"
        Me.but53.UseVisualStyleBackColor = True
        '
        'but52
        '
        Me.tlpLayout.SetColumnSpan(Me.but52, 4)
        Me.but52.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but52.Location = New System.Drawing.Point(546, 130)
        Me.but52.Margin = New System.Windows.Forms.Padding(0)
        Me.but52.Name = "but52"
        Me.but52.Size = New System.Drawing.Size(56, 65)
        Me.but52.TabIndex = 114
        Me.but52.Tag = "52"
        Me.but52.Text = "l"
        Me.but52.UseVisualStyleBackColor = True
        '
        'but51
        '
        Me.tlpLayout.SetColumnSpan(Me.but51, 4)
        Me.but51.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but51.Location = New System.Drawing.Point(490, 130)
        Me.but51.Margin = New System.Windows.Forms.Padding(0)
        Me.but51.Name = "but51"
        Me.but51.Size = New System.Drawing.Size(56, 65)
        Me.but51.TabIndex = 113
        Me.but51.Tag = "51"
        Me.but51.Text = "k"
        Me.but51.UseVisualStyleBackColor = True
        '
        'but50
        '
        Me.tlpLayout.SetColumnSpan(Me.but50, 4)
        Me.but50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but50.Location = New System.Drawing.Point(434, 130)
        Me.but50.Margin = New System.Windows.Forms.Padding(0)
        Me.but50.Name = "but50"
        Me.but50.Size = New System.Drawing.Size(56, 65)
        Me.but50.TabIndex = 112
        Me.but50.Tag = "50"
        Me.but50.Text = "j"
        Me.but50.UseVisualStyleBackColor = True
        '
        'but49
        '
        Me.tlpLayout.SetColumnSpan(Me.but49, 4)
        Me.but49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but49.Location = New System.Drawing.Point(378, 130)
        Me.but49.Margin = New System.Windows.Forms.Padding(0)
        Me.but49.Name = "but49"
        Me.but49.Size = New System.Drawing.Size(56, 65)
        Me.but49.TabIndex = 111
        Me.but49.Tag = "49"
        Me.but49.Text = "h"
        Me.but49.UseVisualStyleBackColor = True
        '
        'but48
        '
        Me.tlpLayout.SetColumnSpan(Me.but48, 4)
        Me.but48.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but48.Location = New System.Drawing.Point(322, 130)
        Me.but48.Margin = New System.Windows.Forms.Padding(0)
        Me.but48.Name = "but48"
        Me.but48.Size = New System.Drawing.Size(56, 65)
        Me.but48.TabIndex = 110
        Me.but48.Tag = "48"
        Me.but48.Text = "g"
        Me.but48.UseVisualStyleBackColor = True
        '
        'but47
        '
        Me.tlpLayout.SetColumnSpan(Me.but47, 4)
        Me.but47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but47.Location = New System.Drawing.Point(266, 130)
        Me.but47.Margin = New System.Windows.Forms.Padding(0)
        Me.but47.Name = "but47"
        Me.but47.Size = New System.Drawing.Size(56, 65)
        Me.but47.TabIndex = 109
        Me.but47.Tag = "47"
        Me.but47.Text = "f"
        Me.but47.UseVisualStyleBackColor = True
        '
        'but46
        '
        Me.tlpLayout.SetColumnSpan(Me.but46, 4)
        Me.but46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but46.Location = New System.Drawing.Point(210, 130)
        Me.but46.Margin = New System.Windows.Forms.Padding(0)
        Me.but46.Name = "but46"
        Me.but46.Size = New System.Drawing.Size(56, 65)
        Me.but46.TabIndex = 108
        Me.but46.Tag = "46"
        Me.but46.Text = "d"
        Me.but46.UseVisualStyleBackColor = True
        '
        'but45
        '
        Me.tlpLayout.SetColumnSpan(Me.but45, 4)
        Me.but45.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but45.Location = New System.Drawing.Point(154, 130)
        Me.but45.Margin = New System.Windows.Forms.Padding(0)
        Me.but45.Name = "but45"
        Me.but45.Size = New System.Drawing.Size(56, 65)
        Me.but45.TabIndex = 107
        Me.but45.Tag = "45"
        Me.but45.Text = "s"
        Me.but45.UseVisualStyleBackColor = True
        '
        'but44
        '
        Me.tlpLayout.SetColumnSpan(Me.but44, 4)
        Me.but44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but44.Location = New System.Drawing.Point(98, 130)
        Me.but44.Margin = New System.Windows.Forms.Padding(0)
        Me.but44.Name = "but44"
        Me.but44.Size = New System.Drawing.Size(56, 65)
        Me.but44.TabIndex = 106
        Me.but44.Tag = "44"
        Me.but44.Text = "a"
        Me.but44.UseVisualStyleBackColor = True
        '
        'but42
        '
        Me.tlpLayout.SetColumnSpan(Me.but42, 6)
        Me.but42.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but42.Location = New System.Drawing.Point(756, 65)
        Me.but42.Margin = New System.Windows.Forms.Padding(0)
        Me.but42.Name = "but42"
        Me.but42.Size = New System.Drawing.Size(132, 65)
        Me.but42.TabIndex = 104
        Me.but42.Tag = "42"
        Me.but42.Text = "\"
        Me.but42.UseVisualStyleBackColor = True
        '
        'but41
        '
        Me.tlpLayout.SetColumnSpan(Me.but41, 4)
        Me.but41.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but41.Location = New System.Drawing.Point(700, 65)
        Me.but41.Margin = New System.Windows.Forms.Padding(0)
        Me.but41.Name = "but41"
        Me.but41.Size = New System.Drawing.Size(56, 65)
        Me.but41.TabIndex = 103
        Me.but41.Tag = "41"
        Me.but41.Text = "]"
        Me.but41.UseVisualStyleBackColor = True
        '
        'but40
        '
        Me.tlpLayout.SetColumnSpan(Me.but40, 4)
        Me.but40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but40.Location = New System.Drawing.Point(644, 65)
        Me.but40.Margin = New System.Windows.Forms.Padding(0)
        Me.but40.Name = "but40"
        Me.but40.Size = New System.Drawing.Size(56, 65)
        Me.but40.TabIndex = 102
        Me.but40.Tag = "40"
        Me.but40.Text = "["
        Me.but40.UseVisualStyleBackColor = True
        '
        'but39
        '
        Me.tlpLayout.SetColumnSpan(Me.but39, 4)
        Me.but39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but39.Location = New System.Drawing.Point(588, 65)
        Me.but39.Margin = New System.Windows.Forms.Padding(0)
        Me.but39.Name = "but39"
        Me.but39.Size = New System.Drawing.Size(56, 65)
        Me.but39.TabIndex = 101
        Me.but39.Tag = "39"
        Me.but39.Text = "p"
        Me.but39.UseVisualStyleBackColor = True
        '
        'but38
        '
        Me.tlpLayout.SetColumnSpan(Me.but38, 4)
        Me.but38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but38.Location = New System.Drawing.Point(532, 65)
        Me.but38.Margin = New System.Windows.Forms.Padding(0)
        Me.but38.Name = "but38"
        Me.but38.Size = New System.Drawing.Size(56, 65)
        Me.but38.TabIndex = 100
        Me.but38.Tag = "38"
        Me.but38.Text = "o"
        Me.but38.UseVisualStyleBackColor = True
        '
        'but37
        '
        Me.tlpLayout.SetColumnSpan(Me.but37, 4)
        Me.but37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but37.Location = New System.Drawing.Point(476, 65)
        Me.but37.Margin = New System.Windows.Forms.Padding(0)
        Me.but37.Name = "but37"
        Me.but37.Size = New System.Drawing.Size(56, 65)
        Me.but37.TabIndex = 99
        Me.but37.Tag = "37"
        Me.but37.Text = "i"
        Me.but37.UseVisualStyleBackColor = True
        '
        'but36
        '
        Me.tlpLayout.SetColumnSpan(Me.but36, 4)
        Me.but36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but36.Location = New System.Drawing.Point(420, 65)
        Me.but36.Margin = New System.Windows.Forms.Padding(0)
        Me.but36.Name = "but36"
        Me.but36.Size = New System.Drawing.Size(56, 65)
        Me.but36.TabIndex = 98
        Me.but36.Tag = "36"
        Me.but36.Text = "u"
        Me.but36.UseVisualStyleBackColor = True
        '
        'but35
        '
        Me.tlpLayout.SetColumnSpan(Me.but35, 4)
        Me.but35.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but35.Location = New System.Drawing.Point(364, 65)
        Me.but35.Margin = New System.Windows.Forms.Padding(0)
        Me.but35.Name = "but35"
        Me.but35.Size = New System.Drawing.Size(56, 65)
        Me.but35.TabIndex = 97
        Me.but35.Tag = "35"
        Me.but35.Text = "y"
        Me.but35.UseVisualStyleBackColor = True
        '
        'but34
        '
        Me.tlpLayout.SetColumnSpan(Me.but34, 4)
        Me.but34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but34.Location = New System.Drawing.Point(308, 65)
        Me.but34.Margin = New System.Windows.Forms.Padding(0)
        Me.but34.Name = "but34"
        Me.but34.Size = New System.Drawing.Size(56, 65)
        Me.but34.TabIndex = 96
        Me.but34.Tag = "34"
        Me.but34.Text = "t"
        Me.but34.UseVisualStyleBackColor = True
        '
        'but33
        '
        Me.tlpLayout.SetColumnSpan(Me.but33, 4)
        Me.but33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but33.Location = New System.Drawing.Point(252, 65)
        Me.but33.Margin = New System.Windows.Forms.Padding(0)
        Me.but33.Name = "but33"
        Me.but33.Size = New System.Drawing.Size(56, 65)
        Me.but33.TabIndex = 95
        Me.but33.Tag = "33"
        Me.but33.Text = "r"
        Me.but33.UseVisualStyleBackColor = True
        '
        'but32
        '
        Me.tlpLayout.SetColumnSpan(Me.but32, 4)
        Me.but32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but32.Location = New System.Drawing.Point(196, 65)
        Me.but32.Margin = New System.Windows.Forms.Padding(0)
        Me.but32.Name = "but32"
        Me.but32.Size = New System.Drawing.Size(56, 65)
        Me.but32.TabIndex = 94
        Me.but32.Tag = "32"
        Me.but32.Text = "e"
        Me.but32.UseVisualStyleBackColor = True
        '
        'but31
        '
        Me.tlpLayout.SetColumnSpan(Me.but31, 4)
        Me.but31.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but31.Location = New System.Drawing.Point(140, 65)
        Me.but31.Margin = New System.Windows.Forms.Padding(0)
        Me.but31.Name = "but31"
        Me.but31.Size = New System.Drawing.Size(56, 65)
        Me.but31.TabIndex = 93
        Me.but31.Tag = "31"
        Me.but31.Text = "w"
        Me.but31.UseVisualStyleBackColor = True
        '
        'but30
        '
        Me.tlpLayout.SetColumnSpan(Me.but30, 4)
        Me.but30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but30.Location = New System.Drawing.Point(84, 65)
        Me.but30.Margin = New System.Windows.Forms.Padding(0)
        Me.but30.Name = "but30"
        Me.but30.Size = New System.Drawing.Size(56, 65)
        Me.but30.TabIndex = 92
        Me.but30.Tag = "30"
        Me.but30.Text = "q"
        Me.but30.UseVisualStyleBackColor = True
        '
        'butBackspace
        '
        Me.tlpLayout.SetColumnSpan(Me.butBackspace, 8)
        Me.butBackspace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butBackspace.Location = New System.Drawing.Point(728, 0)
        Me.butBackspace.Margin = New System.Windows.Forms.Padding(0)
        Me.butBackspace.Name = "butBackspace"
        Me.butBackspace.Size = New System.Drawing.Size(160, 65)
        Me.butBackspace.TabIndex = 90
        Me.butBackspace.Tag = "28"
        Me.butBackspace.Text = "Backspace"
        Me.butBackspace.UseVisualStyleBackColor = True
        '
        'but27
        '
        Me.tlpLayout.SetColumnSpan(Me.but27, 4)
        Me.but27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but27.Location = New System.Drawing.Point(672, 0)
        Me.but27.Margin = New System.Windows.Forms.Padding(0)
        Me.but27.Name = "but27"
        Me.but27.Size = New System.Drawing.Size(56, 65)
        Me.but27.TabIndex = 89
        Me.but27.Tag = "27"
        Me.but27.Text = "="
        Me.but27.UseVisualStyleBackColor = True
        '
        'but26
        '
        Me.tlpLayout.SetColumnSpan(Me.but26, 4)
        Me.but26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but26.Location = New System.Drawing.Point(616, 0)
        Me.but26.Margin = New System.Windows.Forms.Padding(0)
        Me.but26.Name = "but26"
        Me.but26.Size = New System.Drawing.Size(56, 65)
        Me.but26.TabIndex = 88
        Me.but26.Tag = "26"
        Me.but26.Text = "-"
        Me.but26.UseVisualStyleBackColor = True
        '
        'but25
        '
        Me.tlpLayout.SetColumnSpan(Me.but25, 4)
        Me.but25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but25.Location = New System.Drawing.Point(560, 0)
        Me.but25.Margin = New System.Windows.Forms.Padding(0)
        Me.but25.Name = "but25"
        Me.but25.Size = New System.Drawing.Size(56, 65)
        Me.but25.TabIndex = 87
        Me.but25.Tag = "25"
        Me.but25.Text = "0"
        Me.but25.UseVisualStyleBackColor = True
        '
        'but24
        '
        Me.tlpLayout.SetColumnSpan(Me.but24, 4)
        Me.but24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but24.Location = New System.Drawing.Point(504, 0)
        Me.but24.Margin = New System.Windows.Forms.Padding(0)
        Me.but24.Name = "but24"
        Me.but24.Size = New System.Drawing.Size(56, 65)
        Me.but24.TabIndex = 86
        Me.but24.Tag = "24"
        Me.but24.Text = "9"
        Me.but24.UseVisualStyleBackColor = True
        '
        'but23
        '
        Me.tlpLayout.SetColumnSpan(Me.but23, 4)
        Me.but23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but23.Location = New System.Drawing.Point(448, 0)
        Me.but23.Margin = New System.Windows.Forms.Padding(0)
        Me.but23.Name = "but23"
        Me.but23.Size = New System.Drawing.Size(56, 65)
        Me.but23.TabIndex = 85
        Me.but23.Tag = "23"
        Me.but23.Text = "8"
        Me.but23.UseVisualStyleBackColor = True
        '
        'but22
        '
        Me.tlpLayout.SetColumnSpan(Me.but22, 4)
        Me.but22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but22.Location = New System.Drawing.Point(392, 0)
        Me.but22.Margin = New System.Windows.Forms.Padding(0)
        Me.but22.Name = "but22"
        Me.but22.Size = New System.Drawing.Size(56, 65)
        Me.but22.TabIndex = 84
        Me.but22.Tag = "22"
        Me.but22.Text = "7"
        Me.but22.UseVisualStyleBackColor = True
        '
        'but21
        '
        Me.tlpLayout.SetColumnSpan(Me.but21, 4)
        Me.but21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but21.Location = New System.Drawing.Point(336, 0)
        Me.but21.Margin = New System.Windows.Forms.Padding(0)
        Me.but21.Name = "but21"
        Me.but21.Size = New System.Drawing.Size(56, 65)
        Me.but21.TabIndex = 83
        Me.but21.Tag = "21"
        Me.but21.Text = "6"
        Me.but21.UseVisualStyleBackColor = True
        '
        'but20
        '
        Me.tlpLayout.SetColumnSpan(Me.but20, 4)
        Me.but20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but20.Location = New System.Drawing.Point(280, 0)
        Me.but20.Margin = New System.Windows.Forms.Padding(0)
        Me.but20.Name = "but20"
        Me.but20.Size = New System.Drawing.Size(56, 65)
        Me.but20.TabIndex = 82
        Me.but20.Tag = "20"
        Me.but20.Text = "5"
        Me.but20.UseVisualStyleBackColor = True
        '
        'but19
        '
        Me.tlpLayout.SetColumnSpan(Me.but19, 4)
        Me.but19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but19.Location = New System.Drawing.Point(224, 0)
        Me.but19.Margin = New System.Windows.Forms.Padding(0)
        Me.but19.Name = "but19"
        Me.but19.Size = New System.Drawing.Size(56, 65)
        Me.but19.TabIndex = 81
        Me.but19.Tag = "19"
        Me.but19.Text = "4"
        Me.but19.UseVisualStyleBackColor = True
        '
        'but18
        '
        Me.tlpLayout.SetColumnSpan(Me.but18, 4)
        Me.but18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but18.Location = New System.Drawing.Point(168, 0)
        Me.but18.Margin = New System.Windows.Forms.Padding(0)
        Me.but18.Name = "but18"
        Me.but18.Size = New System.Drawing.Size(56, 65)
        Me.but18.TabIndex = 80
        Me.but18.Tag = "18"
        Me.but18.Text = "3"
        Me.but18.UseVisualStyleBackColor = True
        '
        'but17
        '
        Me.tlpLayout.SetColumnSpan(Me.but17, 4)
        Me.but17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but17.Location = New System.Drawing.Point(112, 0)
        Me.but17.Margin = New System.Windows.Forms.Padding(0)
        Me.but17.Name = "but17"
        Me.but17.Size = New System.Drawing.Size(56, 65)
        Me.but17.TabIndex = 79
        Me.but17.Tag = "17"
        Me.but17.Text = "2"
        Me.but17.UseVisualStyleBackColor = True
        '
        'but16
        '
        Me.tlpLayout.SetColumnSpan(Me.but16, 4)
        Me.but16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but16.Location = New System.Drawing.Point(56, 0)
        Me.but16.Margin = New System.Windows.Forms.Padding(0)
        Me.but16.Name = "but16"
        Me.but16.Size = New System.Drawing.Size(56, 65)
        Me.but16.TabIndex = 78
        Me.but16.Tag = "16"
        Me.but16.Text = "1"
        Me.but16.UseVisualStyleBackColor = True
        '
        'butTab
        '
        Me.tlpLayout.SetColumnSpan(Me.butTab, 6)
        Me.butTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.butTab.Enabled = False
        Me.butTab.Location = New System.Drawing.Point(0, 65)
        Me.butTab.Margin = New System.Windows.Forms.Padding(0)
        Me.butTab.Name = "butTab"
        Me.butTab.Size = New System.Drawing.Size(84, 65)
        Me.butTab.TabIndex = 91
        Me.butTab.Tag = "29"
        Me.butTab.Text = "Tab"
        Me.butTab.UseVisualStyleBackColor = True
        '
        'but15
        '
        Me.tlpLayout.SetColumnSpan(Me.but15, 4)
        Me.but15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.but15.Location = New System.Drawing.Point(0, 0)
        Me.but15.Margin = New System.Windows.Forms.Padding(0)
        Me.but15.Name = "but15"
        Me.but15.Size = New System.Drawing.Size(56, 65)
        Me.but15.TabIndex = 77
        Me.but15.Tag = "15"
        Me.but15.Text = "`"
        Me.but15.UseVisualStyleBackColor = True
        '
        'tlpLayout
        '
        Me.tlpLayout.ColumnCount = 60
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.666667!))
        Me.tlpLayout.Controls.Add(Me.but15, 0, 0)
        Me.tlpLayout.Controls.Add(Me.but71, 0, 4)
        Me.tlpLayout.Controls.Add(Me.chkRShift, 49, 3)
        Me.tlpLayout.Controls.Add(Me.but16, 4, 0)
        Me.tlpLayout.Controls.Add(Me.chkLShift, 0, 3)
        Me.tlpLayout.Controls.Add(Me.but66, 45, 3)
        Me.tlpLayout.Controls.Add(Me.but17, 8, 0)
        Me.tlpLayout.Controls.Add(Me.but65, 41, 3)
        Me.tlpLayout.Controls.Add(Me.chkCaps, 0, 2)
        Me.tlpLayout.Controls.Add(Me.but64, 37, 3)
        Me.tlpLayout.Controls.Add(Me.but18, 12, 0)
        Me.tlpLayout.Controls.Add(Me.but63, 33, 3)
        Me.tlpLayout.Controls.Add(Me.but19, 16, 0)
        Me.tlpLayout.Controls.Add(Me.but62, 29, 3)
        Me.tlpLayout.Controls.Add(Me.but20, 20, 0)
        Me.tlpLayout.Controls.Add(Me.but61, 25, 3)
        Me.tlpLayout.Controls.Add(Me.but21, 24, 0)
        Me.tlpLayout.Controls.Add(Me.but60, 21, 3)
        Me.tlpLayout.Controls.Add(Me.but22, 28, 0)
        Me.tlpLayout.Controls.Add(Me.but59, 17, 3)
        Me.tlpLayout.Controls.Add(Me.but23, 32, 0)
        Me.tlpLayout.Controls.Add(Me.but58, 13, 3)
        Me.tlpLayout.Controls.Add(Me.but24, 36, 0)
        Me.tlpLayout.Controls.Add(Me.but57, 9, 3)
        Me.tlpLayout.Controls.Add(Me.but25, 40, 0)
        Me.tlpLayout.Controls.Add(Me.but26, 44, 0)
        Me.tlpLayout.Controls.Add(Me.but27, 48, 0)
        Me.tlpLayout.Controls.Add(Me.butEnter, 51, 2)
        Me.tlpLayout.Controls.Add(Me.butBackspace, 52, 0)
        Me.tlpLayout.Controls.Add(Me.but54, 47, 2)
        Me.tlpLayout.Controls.Add(Me.butTab, 0, 1)
        Me.tlpLayout.Controls.Add(Me.but53, 43, 2)
        Me.tlpLayout.Controls.Add(Me.but30, 6, 1)
        Me.tlpLayout.Controls.Add(Me.but52, 39, 2)
        Me.tlpLayout.Controls.Add(Me.but31, 10, 1)
        Me.tlpLayout.Controls.Add(Me.but51, 35, 2)
        Me.tlpLayout.Controls.Add(Me.but32, 14, 1)
        Me.tlpLayout.Controls.Add(Me.but50, 31, 2)
        Me.tlpLayout.Controls.Add(Me.but33, 18, 1)
        Me.tlpLayout.Controls.Add(Me.but49, 27, 2)
        Me.tlpLayout.Controls.Add(Me.but34, 22, 1)
        Me.tlpLayout.Controls.Add(Me.but48, 23, 2)
        Me.tlpLayout.Controls.Add(Me.but35, 26, 1)
        Me.tlpLayout.Controls.Add(Me.but47, 19, 2)
        Me.tlpLayout.Controls.Add(Me.but36, 30, 1)
        Me.tlpLayout.Controls.Add(Me.but46, 15, 2)
        Me.tlpLayout.Controls.Add(Me.but37, 34, 1)
        Me.tlpLayout.Controls.Add(Me.but45, 11, 2)
        Me.tlpLayout.Controls.Add(Me.but38, 38, 1)
        Me.tlpLayout.Controls.Add(Me.but39, 42, 1)
        Me.tlpLayout.Controls.Add(Me.but40, 46, 1)
        Me.tlpLayout.Controls.Add(Me.but44, 7, 2)
        Me.tlpLayout.Controls.Add(Me.but41, 50, 1)
        Me.tlpLayout.Controls.Add(Me.but42, 54, 1)
        Me.tlpLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLayout.Location = New System.Drawing.Point(0, 0)
        Me.tlpLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLayout.Name = "tlpLayout"
        Me.tlpLayout.RowCount = 5
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpLayout.Size = New System.Drawing.Size(888, 328)
        Me.tlpLayout.TabIndex = 134
        '
        'SizableKeyboard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpLayout)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SizableKeyboard"
        Me.Size = New System.Drawing.Size(888, 328)
        Me.tlpLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkRShift As System.Windows.Forms.CheckBox
    Friend WithEvents chkLShift As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaps As System.Windows.Forms.CheckBox
    Friend WithEvents but71 As System.Windows.Forms.Button
    Friend WithEvents but66 As System.Windows.Forms.Button
    Friend WithEvents but65 As System.Windows.Forms.Button
    Friend WithEvents but64 As System.Windows.Forms.Button
    Friend WithEvents but63 As System.Windows.Forms.Button
    Friend WithEvents but62 As System.Windows.Forms.Button
    Friend WithEvents but61 As System.Windows.Forms.Button
    Friend WithEvents but60 As System.Windows.Forms.Button
    Friend WithEvents but59 As System.Windows.Forms.Button
    Friend WithEvents but58 As System.Windows.Forms.Button
    Friend WithEvents but57 As System.Windows.Forms.Button
    Friend WithEvents butEnter As System.Windows.Forms.Button
    Friend WithEvents but54 As System.Windows.Forms.Button
    Friend WithEvents but53 As System.Windows.Forms.Button
    Friend WithEvents but52 As System.Windows.Forms.Button
    Friend WithEvents but51 As System.Windows.Forms.Button
    Friend WithEvents but50 As System.Windows.Forms.Button
    Friend WithEvents but49 As System.Windows.Forms.Button
    Friend WithEvents but48 As System.Windows.Forms.Button
    Friend WithEvents but47 As System.Windows.Forms.Button
    Friend WithEvents but46 As System.Windows.Forms.Button
    Friend WithEvents but45 As System.Windows.Forms.Button
    Friend WithEvents but44 As System.Windows.Forms.Button
    Friend WithEvents but42 As System.Windows.Forms.Button
    Friend WithEvents but41 As System.Windows.Forms.Button
    Friend WithEvents but40 As System.Windows.Forms.Button
    Friend WithEvents but39 As System.Windows.Forms.Button
    Friend WithEvents but38 As System.Windows.Forms.Button
    Friend WithEvents but37 As System.Windows.Forms.Button
    Friend WithEvents but36 As System.Windows.Forms.Button
    Friend WithEvents but35 As System.Windows.Forms.Button
    Friend WithEvents but34 As System.Windows.Forms.Button
    Friend WithEvents but33 As System.Windows.Forms.Button
    Friend WithEvents but32 As System.Windows.Forms.Button
    Friend WithEvents but31 As System.Windows.Forms.Button
    Friend WithEvents but30 As System.Windows.Forms.Button
    Friend WithEvents butBackspace As System.Windows.Forms.Button
    Friend WithEvents but27 As System.Windows.Forms.Button
    Friend WithEvents but26 As System.Windows.Forms.Button
    Friend WithEvents but25 As System.Windows.Forms.Button
    Friend WithEvents but24 As System.Windows.Forms.Button
    Friend WithEvents but23 As System.Windows.Forms.Button
    Friend WithEvents but22 As System.Windows.Forms.Button
    Friend WithEvents but21 As System.Windows.Forms.Button
    Friend WithEvents but20 As System.Windows.Forms.Button
    Friend WithEvents but19 As System.Windows.Forms.Button
    Friend WithEvents but18 As System.Windows.Forms.Button
    Friend WithEvents but17 As System.Windows.Forms.Button
    Friend WithEvents but16 As System.Windows.Forms.Button
    Friend WithEvents butTab As System.Windows.Forms.Button
    Friend WithEvents but15 As System.Windows.Forms.Button
    Friend WithEvents tlpLayout As System.Windows.Forms.TableLayoutPanel
End Class
