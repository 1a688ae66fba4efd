<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetGeoForm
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.min_taken_date = New System.Windows.Forms.DateTimePicker()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.max_taken_date = New System.Windows.Forms.DateTimePicker()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.min_upload_date = New System.Windows.Forms.DateTimePicker()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.max_upload_date = New System.Windows.Forms.DateTimePicker()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.accuracy = New System.Windows.Forms.ComboBox()
        Me.safe_search = New System.Windows.Forms.ComboBox()
        Me.content_type = New System.Windows.Forms.ComboBox()
        Me.per_page = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.tags_search = New System.Windows.Forms.TextBox()
        Me.sort = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.radius = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.latitude = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.longtitude = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.GMapControl1 = New GMap.NET.WindowsForms.GMapControl()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Outputtextbox = New System.Windows.Forms.RichTextBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ComboBox5)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(360, 66)
        Me.Panel1.TabIndex = 0
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(8, 8)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox5.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ComboBox5, "Saved profiles in the Output folder.")
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(240, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 23)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "Load Profile"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(8, 37)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(220, 20)
        Me.TextBox4.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TextBox4, "Name to save the current settings under.")
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(240, 36)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Save Profile"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RadioButton3)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.min_taken_date)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.max_taken_date)
        Me.Panel2.Controls.Add(Me.RadioButton4)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.min_upload_date)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.max_upload_date)
        Me.Panel2.Location = New System.Drawing.Point(10, 82)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(360, 60)
        Me.Panel2.TabIndex = 1
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(8, 8)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(100, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "Date taken"
        Me.RadioButton3.Checked = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(110, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "from"
        '
        'min_taken_date
        '
        Me.min_taken_date.Location = New System.Drawing.Point(142, 6)
        Me.min_taken_date.Name = "min_taken_date"
        Me.min_taken_date.Size = New System.Drawing.Size(95, 20)
        Me.min_taken_date.TabIndex = 2
        Me.min_taken_date.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(240, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(18, 13)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "to"
        '
        'max_taken_date
        '
        Me.max_taken_date.Location = New System.Drawing.Point(258, 6)
        Me.max_taken_date.Name = "max_taken_date"
        Me.max_taken_date.Size = New System.Drawing.Size(95, 20)
        Me.max_taken_date.TabIndex = 4
        Me.max_taken_date.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(8, 34)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(100, 17)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.Text = "Date uploaded"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(110, 36)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(30, 13)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "from"
        '
        'min_upload_date
        '
        Me.min_upload_date.Location = New System.Drawing.Point(142, 32)
        Me.min_upload_date.Name = "min_upload_date"
        Me.min_upload_date.Size = New System.Drawing.Size(95, 20)
        Me.min_upload_date.TabIndex = 7
        Me.min_upload_date.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(240, 36)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(18, 13)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "to"
        '
        'max_upload_date
        '
        Me.max_upload_date.Location = New System.Drawing.Point(258, 32)
        Me.max_upload_date.Name = "max_upload_date"
        Me.max_upload_date.Size = New System.Drawing.Size(95, 20)
        Me.max_upload_date.TabIndex = 9
        Me.max_upload_date.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.accuracy)
        Me.Panel3.Controls.Add(Me.safe_search)
        Me.Panel3.Controls.Add(Me.content_type)
        Me.Panel3.Controls.Add(Me.per_page)
        Me.Panel3.Controls.Add(Me.TextBox9)
        Me.Panel3.Controls.Add(Me.tags_search)
        Me.Panel3.Controls.Add(Me.sort)
        Me.Panel3.Location = New System.Drawing.Point(10, 148)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(360, 64)
        Me.Panel3.TabIndex = 2
        '
        'accuracy
        '
        Me.accuracy.Location = New System.Drawing.Point(8, 8)
        Me.accuracy.Name = "accuracy"
        Me.accuracy.Size = New System.Drawing.Size(60, 21)
        Me.accuracy.TabIndex = 0
        Me.accuracy.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.ToolTip1.SetToolTip(Me.accuracy, "Accuracy: 1 (world) to 16 (street).")
        '
        'safe_search
        '
        Me.safe_search.Location = New System.Drawing.Point(74, 8)
        Me.safe_search.Name = "safe_search"
        Me.safe_search.Size = New System.Drawing.Size(60, 21)
        Me.safe_search.TabIndex = 1
        Me.safe_search.Items.AddRange(New Object() {"1", "2", "3"})
        Me.ToolTip1.SetToolTip(Me.safe_search, "Safe search: 1 safe, 2 moderate, 3 restricted.")
        '
        'content_type
        '
        Me.content_type.Location = New System.Drawing.Point(140, 8)
        Me.content_type.Name = "content_type"
        Me.content_type.Size = New System.Drawing.Size(60, 21)
        Me.content_type.TabIndex = 2
        Me.content_type.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.ToolTip1.SetToolTip(Me.content_type, "Content type: 1 photos, 2 screenshots, 3 other, 4 to 7 combined, 7 all.")
        '
        'per_page
        '
        Me.per_page.Location = New System.Drawing.Point(206, 8)
        Me.per_page.Name = "per_page"
        Me.per_page.Size = New System.Drawing.Size(66, 20)
        Me.per_page.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.per_page, "Photos per page.")
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(278, 8)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(74, 20)
        Me.TextBox9.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBox9, "Maximum results per part file.")
        '
        'tags_search
        '
        Me.tags_search.Location = New System.Drawing.Point(8, 36)
        Me.tags_search.Name = "tags_search"
        Me.tags_search.Size = New System.Drawing.Size(192, 20)
        Me.tags_search.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.tags_search, "Tags, comma-separated.")
        '
        'sort
        '
        Me.sort.Location = New System.Drawing.Point(206, 35)
        Me.sort.Name = "sort"
        Me.sort.Size = New System.Drawing.Size(146, 21)
        Me.sort.TabIndex = 6
        Me.sort.Items.AddRange(New Object() {"date-posted-desc", "date-taken-desc"})
        Me.ToolTip1.SetToolTip(Me.sort, "Sort order.")
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.RadioButton1)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.radius)
        Me.Panel4.Controls.Add(Me.Label50)
        Me.Panel4.Controls.Add(Me.RadioButton2)
        Me.Panel4.Controls.Add(Me.Label39)
        Me.Panel4.Controls.Add(Me.latitude)
        Me.Panel4.Controls.Add(Me.Label41)
        Me.Panel4.Controls.Add(Me.longtitude)
        Me.Panel4.Controls.Add(Me.Label37)
        Me.Panel4.Controls.Add(Me.TextBox7)
        Me.Panel4.Controls.Add(Me.Label38)
        Me.Panel4.Controls.Add(Me.TextBox8)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.TextBox5)
        Me.Panel4.Controls.Add(Me.Label35)
        Me.Panel4.Controls.Add(Me.TextBox6)
        Me.Panel4.Controls.Add(Me.Label27)
        Me.Panel4.Controls.Add(Me.Label34)
        Me.Panel4.Controls.Add(Me.TextBox3)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.CheckBox23)
        Me.Panel4.Location = New System.Drawing.Point(10, 218)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(360, 162)
        Me.Panel4.TabIndex = 3
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(8, 8)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(70, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Radial"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(84, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Radius (km):"
        '
        'radius
        '
        Me.radius.Location = New System.Drawing.Point(156, 6)
        Me.radius.Name = "radius"
        Me.radius.Size = New System.Drawing.Size(50, 20)
        Me.radius.TabIndex = 2
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(212, 10)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(140, 13)
        Me.Label50.TabIndex = 3
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(8, 32)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(100, 17)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.Text = "Bounding box"
        Me.RadioButton2.Checked = True
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 58)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(30, 13)
        Me.Label39.TabIndex = 5
        Me.Label39.Text = "Lat:"
        Me.Label39.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.ToolTip1.SetToolTip(Me.Label39, "Click to take the map centre.")
        '
        'latitude
        '
        Me.latitude.Location = New System.Drawing.Point(40, 55)
        Me.latitude.Name = "latitude"
        Me.latitude.Size = New System.Drawing.Size(100, 20)
        Me.latitude.TabIndex = 6
        Me.latitude.Text = "0"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(150, 58)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(30, 13)
        Me.Label41.TabIndex = 7
        Me.Label41.Text = "Lng:"
        Me.Label41.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.ToolTip1.SetToolTip(Me.Label41, "Click to take the map centre.")
        '
        'longtitude
        '
        Me.longtitude.Location = New System.Drawing.Point(182, 55)
        Me.longtitude.Name = "longtitude"
        Me.longtitude.Size = New System.Drawing.Size(100, 20)
        Me.longtitude.TabIndex = 8
        Me.longtitude.Text = "0"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 84)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 13)
        Me.Label37.TabIndex = 9
        Me.Label37.Text = "N-S (km):"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(70, 81)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(70, 20)
        Me.TextBox7.TabIndex = 10
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(150, 84)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(60, 13)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "W-E (km):"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(212, 81)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(70, 20)
        Me.TextBox8.TabIndex = 12
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 110)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(30, 13)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "Top:"
        Me.ToolTip1.SetToolTip(Me.Label30, "Click to copy the bottom latitude.")
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(40, 107)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 14
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(150, 110)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(45, 13)
        Me.Label35.TabIndex = 15
        Me.Label35.Text = "Bottom:"
        Me.ToolTip1.SetToolTip(Me.Label35, "Click to copy the top latitude.")
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(197, 107)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 16
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(303, 110)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 13)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "(lat)"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 136)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(30, 13)
        Me.Label34.TabIndex = 18
        Me.Label34.Text = "Left:"
        Me.ToolTip1.SetToolTip(Me.Label34, "Click to copy the right longitude.")
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(40, 133)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 19
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(150, 136)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(45, 13)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Right:"
        Me.ToolTip1.SetToolTip(Me.Label29, "Click to copy the left longitude.")
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(197, 133)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(303, 136)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 13)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "(lng)"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.TextBox1)
        Me.Panel5.Controls.Add(Me.Button7)
        Me.Panel5.Controls.Add(Me.Button4)
        Me.Panel5.Controls.Add(Me.TextBox10)
        Me.Panel5.Controls.Add(Me.TextBox11)
        Me.Panel5.Controls.Add(Me.TextBox12)
        Me.Panel5.Controls.Add(Me.CheckBox24)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Controls.Add(Me.Button5)
        Me.Panel5.Controls.Add(Me.Button6)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Controls.Add(Me.Label18)
        Me.Panel5.Location = New System.Drawing.Point(10, 386)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(360, 112)
        Me.Panel5.TabIndex = 4
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(150, 20)
        Me.TextBox1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBox1, "Query name: the Output folder of a batch search.")
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(164, 6)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(90, 23)
        Me.Button7.TabIndex = 1
        Me.Button7.Text = "Add to Batch"
        Me.Button7.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ToolTip1.SetToolTip(Me.Button7, "Right-click for the batch list.")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(260, 6)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 23)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Batch Search"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(8, 36)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(40, 20)
        Me.TextBox10.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TextBox10, "Tile size (km).")
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(54, 36)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(40, 20)
        Me.TextBox11.TabIndex = 4
        Me.TextBox11.Text = "1"
        Me.ToolTip1.SetToolTip(Me.TextBox11, "First tile.")
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(100, 36)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(40, 20)
        Me.TextBox12.TabIndex = 5
        Me.TextBox12.Text = "1"
        Me.ToolTip1.SetToolTip(Me.TextBox12, "Last tile.")
        '
        'CheckBox24
        '
        Me.CheckBox24.Location = New System.Drawing.Point(148, 38)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox24.TabIndex = 6
        Me.CheckBox24.Text = "Subgrids"
        Me.ToolTip1.SetToolTip(Me.CheckBox24, "Split tiles with more than 25000 photos.")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(232, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "0 Tiles"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 64)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Search"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(104, 64)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 23)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "Update Map"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(200, 64)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(70, 23)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "Abort"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(276, 69)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 13)
        Me.Label8.TabIndex = 11
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 93)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(344, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Current:"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.CheckBox25)
        Me.Panel6.Controls.Add(Me.Label36)
        Me.Panel6.Controls.Add(Me.TextBox13)
        Me.Panel6.Controls.Add(Me.Label47)
        Me.Panel6.Controls.Add(Me.TextBox14)
        Me.Panel6.Controls.Add(Me.Label48)
        Me.Panel6.Controls.Add(Me.Label46)
        Me.Panel6.Location = New System.Drawing.Point(10, 504)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(360, 56)
        Me.Panel6.TabIndex = 5
        '
        'CheckBox25
        '
        Me.CheckBox25.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(95, 17)
        Me.CheckBox25.TabIndex = 0
        Me.CheckBox25.Text = "Wait at limit"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(104, 10)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(30, 13)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "after"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(136, 7)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(45, 20)
        Me.TextBox13.TabIndex = 2
        Me.TextBox13.Text = "3000"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(184, 10)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(55, 13)
        Me.Label47.TabIndex = 3
        Me.Label47.Text = "calls, for"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(240, 7)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(35, 20)
        Me.TextBox14.TabIndex = 4
        Me.TextBox14.Text = "15"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(280, 10)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(45, 13)
        Me.Label48.TabIndex = 5
        Me.Label48.Text = "minutes"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 34)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(120, 13)
        Me.Label46.TabIndex = 6
        Me.Label46.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Label46, "API calls today.")
        '
        'GMapControl1
        '
        Me.GMapControl1.Location = New System.Drawing.Point(380, 10)
        Me.GMapControl1.Name = "GMapControl1"
        Me.GMapControl1.Size = New System.Drawing.Size(610, 400)
        Me.GMapControl1.TabIndex = 6
        Me.GMapControl1.BackColor = System.Drawing.Color.White
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(380, 414)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(100, 13)
        Me.Label40.TabIndex = 7
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(490, 414)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(100, 13)
        Me.Label42.TabIndex = 8
        '
        'Outputtextbox
        '
        Me.Outputtextbox.Location = New System.Drawing.Point(380, 432)
        Me.Outputtextbox.Name = "Outputtextbox"
        Me.Outputtextbox.Size = New System.Drawing.Size(610, 128)
        Me.Outputtextbox.TabIndex = 9
        Me.Outputtextbox.Text = ""
        '
        'CheckBox23
        '
        Me.CheckBox23.Location = New System.Drawing.Point(114, 32)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(150, 17)
        Me.CheckBox23.TabIndex = 23
        Me.CheckBox23.Text = "Centre and size (km)"
        Me.CheckBox23.Checked = True
        '
        'GetGeoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 570)
        Me.Text = "GetGeo"
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.GMapControl1)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Outputtextbox)
        Me.Name = "GetGeoForm"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents sort As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GMapControl1 As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
End Class
