<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDataForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.GMapControl1 = New GMap.NET.WindowsForms.GMapControl()
        Me.SuspendLayout()
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(10, 12)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 13)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Index file:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(75, 9)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(255, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "...Output\02_UserData\UserIndex.txt"
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(10, 38)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(150, 13)
        Me.Label88.TabIndex = 2
        Me.Label88.Text = "1. Photo data"
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(10, 56)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 23)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Import Photo Data"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(140, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Visible = False
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(235, 61)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(95, 13)
        Me.Label98.TabIndex = 5
        Me.Label98.Visible = False
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(10, 88)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(150, 13)
        Me.Label95.TabIndex = 6
        Me.Label95.Text = "2. User data"
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(10, 106)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(120, 23)
        Me.Button9.TabIndex = 7
        Me.Button9.Text = "Read User Data"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(140, 111)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(190, 13)
        Me.Label15.TabIndex = 8
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(10, 134)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(150, 13)
        Me.Label99.TabIndex = 9
        Me.Label99.Visible = False
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(165, 134)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(165, 13)
        Me.Label100.TabIndex = 10
        Me.Label100.Visible = False
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(10, 152)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(120, 23)
        Me.Button11.TabIndex = 11
        Me.Button11.Text = "Convert User Data"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(140, 157)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(190, 13)
        Me.Label97.TabIndex = 12
        Me.Label97.Text = "000M/000N files to 000R"
        '
        'Label96
        '
        Me.Label96.Location = New System.Drawing.Point(10, 184)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(150, 13)
        Me.Label96.TabIndex = 13
        Me.Label96.Text = "3. Geocodes"
        Me.Label96.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(10, 202)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 23)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "Find Locations"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(140, 207)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(190, 13)
        Me.Label25.TabIndex = 15
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(10, 231)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(30, 23)
        Me.Button12.TabIndex = 16
        Me.Button12.Text = "<"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(45, 236)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(250, 13)
        Me.Label86.TabIndex = 17
        Me.Label86.Visible = False
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(300, 231)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(30, 23)
        Me.Button13.TabIndex = 18
        Me.Button13.Text = ">"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(10, 260)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(150, 13)
        Me.Label101.TabIndex = 19
        Me.Label101.Visible = False
        '
        'Label102
        '
        Me.Label102.Location = New System.Drawing.Point(165, 260)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(165, 13)
        Me.Label102.TabIndex = 20
        Me.Label102.Visible = False
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(10, 278)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(120, 23)
        Me.Button14.TabIndex = 21
        Me.Button14.Text = "Convert Geocodes"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(140, 283)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(190, 13)
        Me.Label32.TabIndex = 22
        Me.Label32.Text = "000M/000N files to 000R"
        '
        'Label103
        '
        Me.Label103.Location = New System.Drawing.Point(10, 306)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(320, 13)
        Me.Label103.TabIndex = 23
        Me.Label103.Visible = False
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(10, 330)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(150, 13)
        Me.Label34.TabIndex = 24
        Me.Label34.Text = "4. Statistics"
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 348)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 23)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "Show Statistics"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(115, 348)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(100, 23)
        Me.Button10.TabIndex = 26
        Me.Button10.Text = "Rebuild Index"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(220, 348)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(110, 23)
        Me.Button8.TabIndex = 27
        Me.Button8.Text = "Map"
        Me.Button8.Enabled = False
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(110, 378)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(100, 13)
        Me.Label37.TabIndex = 28
        Me.Label37.Text = "Index"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(220, 378)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 13)
        Me.Label36.TabIndex = 29
        Me.Label36.Text = "This import"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(10, 396)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(95, 13)
        Me.Label53.TabIndex = 30
        Me.Label53.Text = "Users:"
        '
        'Label94
        '
        Me.Label94.Location = New System.Drawing.Point(110, 396)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(100, 13)
        Me.Label94.TabIndex = 31
        Me.Label94.Visible = False
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(220, 396)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 13)
        Me.Label26.TabIndex = 32
        Me.Label26.Visible = False
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(10, 414)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(95, 13)
        Me.Label52.TabIndex = 33
        Me.Label52.Text = "With user data:"
        '
        'Label92
        '
        Me.Label92.Location = New System.Drawing.Point(110, 414)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(100, 13)
        Me.Label92.TabIndex = 34
        Me.Label92.Visible = False
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(220, 414)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 13)
        Me.Label28.TabIndex = 35
        Me.Label28.Visible = False
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(10, 432)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(95, 13)
        Me.Label51.TabIndex = 36
        Me.Label51.Text = "With location:"
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(110, 432)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(100, 13)
        Me.Label93.TabIndex = 37
        Me.Label93.Visible = False
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(220, 432)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 13)
        Me.Label27.TabIndex = 38
        Me.Label27.Visible = False
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(10, 450)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(95, 13)
        Me.Label50.TabIndex = 39
        Me.Label50.Text = "Geocoded:"
        '
        'Label89
        '
        Me.Label89.Location = New System.Drawing.Point(110, 450)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(100, 13)
        Me.Label89.TabIndex = 40
        Me.Label89.Visible = False
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(220, 450)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 13)
        Me.Label31.TabIndex = 41
        Me.Label31.Visible = False
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 468)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(95, 13)
        Me.Label49.TabIndex = 42
        Me.Label49.Text = "Geocode failed:"
        '
        'Label91
        '
        Me.Label91.Location = New System.Drawing.Point(110, 468)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(100, 13)
        Me.Label91.TabIndex = 43
        Me.Label91.Visible = False
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(220, 468)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 13)
        Me.Label29.TabIndex = 44
        Me.Label29.Visible = False
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 486)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(95, 13)
        Me.Label38.TabIndex = 45
        Me.Label38.Text = "Done:"
        '
        'Label90
        '
        Me.Label90.Location = New System.Drawing.Point(110, 486)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(100, 13)
        Me.Label90.TabIndex = 46
        Me.Label90.Visible = False
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(220, 486)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 13)
        Me.Label30.TabIndex = 47
        Me.Label30.Visible = False
        '
        'GMapControl1
        '
        Me.GMapControl1.Location = New System.Drawing.Point(340, 9)
        Me.GMapControl1.Name = "GMapControl1"
        Me.GMapControl1.Size = New System.Drawing.Size(290, 490)
        Me.GMapControl1.TabIndex = 48
        Me.GMapControl1.BackColor = System.Drawing.Color.White
        '
        'UserDataForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 510)
        Me.Text = "UserInfo Tool"
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label98)
        Me.Controls.Add(Me.Label95)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label97)
        Me.Controls.Add(Me.Label96)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Label86)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.Label102)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label103)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label94)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label89)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.GMapControl1)
        Me.Name = "UserDataForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
