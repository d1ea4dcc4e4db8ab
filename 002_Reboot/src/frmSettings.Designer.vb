<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtservername = New System.Windows.Forms.TextBox()
        Me.txtalert = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtsmtp = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtuser = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtpassword = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnsendtestemail = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optdaily = New System.Windows.Forms.RadioButton()
        Me.optweekly = New System.Windows.Forms.RadioButton()
        Me.optmonthly = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grpdaily = New System.Windows.Forms.GroupBox()
        Me.cmbdam = New System.Windows.Forms.ComboBox()
        Me.cmbdminutes = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbdhours = New System.Windows.Forms.ComboBox()
        Me.grpweekly = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbwdays = New System.Windows.Forms.ComboBox()
        Me.cmbwam = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbwminutes = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbwhours = New System.Windows.Forms.ComboBox()
        Me.grpmonthly = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbmdays = New System.Windows.Forms.ComboBox()
        Me.cmbmam = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbmminutes = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbmhours = New System.Windows.Forms.ComboBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtBCC = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.grpdaily.SuspendLayout()
        Me.grpweekly.SuspendLayout()
        Me.grpmonthly.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server name:"
        '
        'txtservername
        '
        Me.txtservername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtservername.Location = New System.Drawing.Point(99, 9)
        Me.txtservername.Name = "txtservername"
        Me.txtservername.Size = New System.Drawing.Size(198, 20)
        Me.txtservername.TabIndex = 1
        '
        'txtalert
        '
        Me.txtalert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtalert.Location = New System.Drawing.Point(100, 35)
        Me.txtalert.Name = "txtalert"
        Me.txtalert.Size = New System.Drawing.Size(197, 20)
        Me.txtalert.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Alert to email:"
        '
        'txtsmtp
        '
        Me.txtsmtp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsmtp.Location = New System.Drawing.Point(99, 113)
        Me.txtsmtp.Name = "txtsmtp"
        Me.txtsmtp.Size = New System.Drawing.Size(198, 20)
        Me.txtsmtp.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "SMTP Server:"
        '
        'txtuser
        '
        Me.txtuser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtuser.Location = New System.Drawing.Point(99, 159)
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(198, 20)
        Me.txtuser.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "SMTP Authentication:"
        '
        'txtpassword
        '
        Me.txtpassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpassword.Location = New System.Drawing.Point(99, 185)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpassword.Size = New System.Drawing.Size(198, 20)
        Me.txtpassword.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 159)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "User name:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Password:"
        '
        'btnsendtestemail
        '
        Me.btnsendtestemail.Location = New System.Drawing.Point(16, 405)
        Me.btnsendtestemail.Name = "btnsendtestemail"
        Me.btnsendtestemail.Size = New System.Drawing.Size(100, 23)
        Me.btnsendtestemail.TabIndex = 27
        Me.btnsendtestemail.Text = "Send Test Email"
        Me.btnsendtestemail.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 213)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Restart Frequency:"
        '
        'optdaily
        '
        Me.optdaily.AutoSize = True
        Me.optdaily.Checked = True
        Me.optdaily.Location = New System.Drawing.Point(19, 230)
        Me.optdaily.Name = "optdaily"
        Me.optdaily.Size = New System.Drawing.Size(48, 17)
        Me.optdaily.TabIndex = 10
        Me.optdaily.TabStop = True
        Me.optdaily.Text = "Daily"
        Me.optdaily.UseVisualStyleBackColor = True
        '
        'optweekly
        '
        Me.optweekly.AutoSize = True
        Me.optweekly.Location = New System.Drawing.Point(18, 288)
        Me.optweekly.Name = "optweekly"
        Me.optweekly.Size = New System.Drawing.Size(61, 17)
        Me.optweekly.TabIndex = 15
        Me.optweekly.Text = "Weekly"
        Me.optweekly.UseVisualStyleBackColor = True
        '
        'optmonthly
        '
        Me.optmonthly.AutoSize = True
        Me.optmonthly.Location = New System.Drawing.Point(18, 347)
        Me.optmonthly.Name = "optmonthly"
        Me.optmonthly.Size = New System.Drawing.Size(62, 17)
        Me.optmonthly.TabIndex = 21
        Me.optmonthly.Text = "Monthly"
        Me.optmonthly.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Hour"
        '
        'grpdaily
        '
        Me.grpdaily.Controls.Add(Me.cmbdam)
        Me.grpdaily.Controls.Add(Me.Label11)
        Me.grpdaily.Controls.Add(Me.cmbdminutes)
        Me.grpdaily.Controls.Add(Me.Label10)
        Me.grpdaily.Controls.Add(Me.Label9)
        Me.grpdaily.Controls.Add(Me.cmbdhours)
        Me.grpdaily.Location = New System.Drawing.Point(18, 247)
        Me.grpdaily.Name = "grpdaily"
        Me.grpdaily.Size = New System.Drawing.Size(264, 35)
        Me.grpdaily.TabIndex = 11
        Me.grpdaily.TabStop = False
        '
        'cmbdam
        '
        Me.cmbdam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdam.FormattingEnabled = True
        Me.cmbdam.Items.AddRange(New Object() {"", "AM", "PM"})
        Me.cmbdam.Location = New System.Drawing.Point(235, 9)
        Me.cmbdam.Name = "cmbdam"
        Me.cmbdam.Size = New System.Drawing.Size(23, 21)
        Me.cmbdam.TabIndex = 14
        Me.cmbdam.Visible = False
        '
        'cmbdminutes
        '
        Me.cmbdminutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdminutes.FormattingEnabled = True
        Me.cmbdminutes.Items.AddRange(New Object() {"", "00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.cmbdminutes.Location = New System.Drawing.Point(177, 9)
        Me.cmbdminutes.Name = "cmbdminutes"
        Me.cmbdminutes.Size = New System.Drawing.Size(59, 21)
        Me.cmbdminutes.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(136, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Minute"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(-45, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Hours"
        '
        'cmbdhours
        '
        Me.cmbdhours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbdhours.FormattingEnabled = True
        Me.cmbdhours.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cmbdhours.Location = New System.Drawing.Point(40, 9)
        Me.cmbdhours.Name = "cmbdhours"
        Me.cmbdhours.Size = New System.Drawing.Size(57, 21)
        Me.cmbdhours.TabIndex = 12
        '
        'grpweekly
        '
        Me.grpweekly.Controls.Add(Me.Label15)
        Me.grpweekly.Controls.Add(Me.cmbwdays)
        Me.grpweekly.Controls.Add(Me.cmbwam)
        Me.grpweekly.Controls.Add(Me.Label12)
        Me.grpweekly.Controls.Add(Me.cmbwminutes)
        Me.grpweekly.Controls.Add(Me.Label13)
        Me.grpweekly.Controls.Add(Me.Label14)
        Me.grpweekly.Controls.Add(Me.cmbwhours)
        Me.grpweekly.Enabled = False
        Me.grpweekly.Location = New System.Drawing.Point(18, 304)
        Me.grpweekly.Name = "grpweekly"
        Me.grpweekly.Size = New System.Drawing.Size(373, 37)
        Me.grpweekly.TabIndex = 16
        Me.grpweekly.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 13)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Day"
        '
        'cmbwdays
        '
        Me.cmbwdays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbwdays.FormattingEnabled = True
        Me.cmbwdays.Items.AddRange(New Object() {"", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cmbwdays.Location = New System.Drawing.Point(34, 10)
        Me.cmbwdays.Name = "cmbwdays"
        Me.cmbwdays.Size = New System.Drawing.Size(76, 21)
        Me.cmbwdays.TabIndex = 17
        '
        'cmbwam
        '
        Me.cmbwam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbwam.FormattingEnabled = True
        Me.cmbwam.Items.AddRange(New Object() {"", "AM", "PM"})
        Me.cmbwam.Location = New System.Drawing.Point(345, 10)
        Me.cmbwam.Name = "cmbwam"
        Me.cmbwam.Size = New System.Drawing.Size(24, 21)
        Me.cmbwam.TabIndex = 20
        Me.cmbwam.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(136, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Hour"
        '
        'cmbwminutes
        '
        Me.cmbwminutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbwminutes.FormattingEnabled = True
        Me.cmbwminutes.Items.AddRange(New Object() {"", "00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.cmbwminutes.Location = New System.Drawing.Point(291, 10)
        Me.cmbwminutes.Name = "cmbwminutes"
        Me.cmbwminutes.Size = New System.Drawing.Size(59, 21)
        Me.cmbwminutes.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(249, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 13)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Minute"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(-45, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Hours"
        '
        'cmbwhours
        '
        Me.cmbwhours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbwhours.FormattingEnabled = True
        Me.cmbwhours.Items.AddRange(New Object() {"", "00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cmbwhours.Location = New System.Drawing.Point(172, 10)
        Me.cmbwhours.Name = "cmbwhours"
        Me.cmbwhours.Size = New System.Drawing.Size(57, 21)
        Me.cmbwhours.TabIndex = 18
        '
        'grpmonthly
        '
        Me.grpmonthly.Controls.Add(Me.Label16)
        Me.grpmonthly.Controls.Add(Me.cmbmdays)
        Me.grpmonthly.Controls.Add(Me.cmbmam)
        Me.grpmonthly.Controls.Add(Me.Label17)
        Me.grpmonthly.Controls.Add(Me.cmbmminutes)
        Me.grpmonthly.Controls.Add(Me.Label18)
        Me.grpmonthly.Controls.Add(Me.Label19)
        Me.grpmonthly.Controls.Add(Me.cmbmhours)
        Me.grpmonthly.Enabled = False
        Me.grpmonthly.Location = New System.Drawing.Point(18, 364)
        Me.grpmonthly.Name = "grpmonthly"
        Me.grpmonthly.Size = New System.Drawing.Size(373, 35)
        Me.grpmonthly.TabIndex = 22
        Me.grpmonthly.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Day"
        '
        'cmbmdays
        '
        Me.cmbmdays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbmdays.FormattingEnabled = True
        Me.cmbmdays.Items.AddRange(New Object() {"", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28"})
        Me.cmbmdays.Location = New System.Drawing.Point(32, 9)
        Me.cmbmdays.Name = "cmbmdays"
        Me.cmbmdays.Size = New System.Drawing.Size(78, 21)
        Me.cmbmdays.TabIndex = 23
        '
        'cmbmam
        '
        Me.cmbmam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbmam.FormattingEnabled = True
        Me.cmbmam.Items.AddRange(New Object() {"", "AM", "PM"})
        Me.cmbmam.Location = New System.Drawing.Point(345, 9)
        Me.cmbmam.Name = "cmbmam"
        Me.cmbmam.Size = New System.Drawing.Size(24, 21)
        Me.cmbmam.TabIndex = 26
        Me.cmbmam.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(132, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(30, 13)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "Hour"
        '
        'cmbmminutes
        '
        Me.cmbmminutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbmminutes.FormattingEnabled = True
        Me.cmbmminutes.Items.AddRange(New Object() {"", "00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.cmbmminutes.Location = New System.Drawing.Point(291, 9)
        Me.cmbmminutes.Name = "cmbmminutes"
        Me.cmbmminutes.Size = New System.Drawing.Size(59, 21)
        Me.cmbmminutes.TabIndex = 25
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(246, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "Minute"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(-45, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 30
        Me.Label19.Text = "Hours"
        '
        'cmbmhours
        '
        Me.cmbmhours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbmhours.FormattingEnabled = True
        Me.cmbmhours.Items.AddRange(New Object() {"", "00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cmbmhours.Location = New System.Drawing.Point(168, 9)
        Me.cmbmhours.Name = "cmbmhours"
        Me.cmbmhours.Size = New System.Drawing.Size(57, 21)
        Me.cmbmhours.TabIndex = 24
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(186, 405)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(67, 23)
        Me.btnsave.TabIndex = 28
        Me.btnsave.Text = "Save"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(320, 405)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(71, 23)
        Me.btncancel.TabIndex = 29
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(347, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 13)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "Ex. abc@xyz.com"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(347, 86)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(92, 13)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = "Ex. abc@xyz.com"
        '
        'txtCC
        '
        Me.txtCC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCC.Location = New System.Drawing.Point(99, 61)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(198, 20)
        Me.txtCC.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(13, 61)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(21, 13)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "CC"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(347, 112)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(92, 13)
        Me.Label24.TabIndex = 40
        Me.Label24.Text = "Ex. abc@xyz.com"
        '
        'txtBCC
        '
        Me.txtBCC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBCC.Location = New System.Drawing.Point(99, 87)
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Size = New System.Drawing.Size(198, 20)
        Me.txtBCC.TabIndex = 6
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(13, 87)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(28, 13)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "BCC"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(302, 9)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(12, 13)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "*"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(303, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(12, 13)
        Me.Label29.TabIndex = 44
        Me.Label29.Text = "*"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(303, 115)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(12, 13)
        Me.Label30.TabIndex = 45
        Me.Label30.Text = "*"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(303, 161)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(12, 13)
        Me.Label31.TabIndex = 46
        Me.Label31.Text = "*"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Red
        Me.Label32.Location = New System.Drawing.Point(128, 213)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(12, 13)
        Me.Label32.TabIndex = 47
        Me.Label32.Text = "*"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Red
        Me.Label33.Location = New System.Drawing.Point(347, 9)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(114, 13)
        Me.Label33.TabIndex = 48
        Me.Label33.Text = "* Compulsory fields"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(325, 442)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(123, 13)
        Me.LinkLabel1.TabIndex = 54
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.samplevendor.example"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(15, 442)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(133, 13)
        Me.Label35.TabIndex = 53
        Me.Label35.Text = "Product by Sample Vendor"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(154, 442)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(63, 13)
        Me.Label34.TabIndex = 52
        Me.Label34.Text = "Version. 2.9"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 464)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.grpmonthly)
        Me.Controls.Add(Me.grpweekly)
        Me.Controls.Add(Me.grpdaily)
        Me.Controls.Add(Me.optmonthly)
        Me.Controls.Add(Me.optweekly)
        Me.Controls.Add(Me.optdaily)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnsendtestemail)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtpassword)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtuser)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtsmtp)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtalert)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtservername)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.grpdaily.ResumeLayout(False)
        Me.grpdaily.PerformLayout()
        Me.grpweekly.ResumeLayout(False)
        Me.grpweekly.PerformLayout()
        Me.grpmonthly.ResumeLayout(False)
        Me.grpmonthly.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtservername As System.Windows.Forms.TextBox
    Friend WithEvents txtalert As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtsmtp As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtuser As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnsendtestemail As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optdaily As System.Windows.Forms.RadioButton
    Friend WithEvents optweekly As System.Windows.Forms.RadioButton
    Friend WithEvents optmonthly As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents grpdaily As System.Windows.Forms.GroupBox
    Friend WithEvents cmbdam As System.Windows.Forms.ComboBox
    Friend WithEvents cmbdminutes As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbdhours As System.Windows.Forms.ComboBox
    Friend WithEvents grpweekly As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbwdays As System.Windows.Forms.ComboBox
    Friend WithEvents cmbwam As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbwminutes As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbwhours As System.Windows.Forms.ComboBox
    Friend WithEvents grpmonthly As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbmdays As System.Windows.Forms.ComboBox
    Friend WithEvents cmbmam As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbmminutes As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbmhours As System.Windows.Forms.ComboBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtBCC As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
End Class
