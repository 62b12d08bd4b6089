Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtDir1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtDir2 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtDir3 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtDir4 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.txtDir5 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.txtDir6 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.txtDir12 = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.txtDir11 = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.txtDir10 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.txtDir9 = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.txtDir8 = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.txtDir7 = New System.Windows.Forms.TextBox()
        Me.rtxLog = New System.Windows.Forms.RichTextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnBU = New System.Windows.Forms.Button()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkAuto = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.lblFTP = New System.Windows.Forms.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c10 = New System.Windows.Forms.CheckBox()
        Me.c11 = New System.Windows.Forms.CheckBox()
        Me.c21 = New System.Windows.Forms.CheckBox()
        Me.c20 = New System.Windows.Forms.CheckBox()
        Me.c31 = New System.Windows.Forms.CheckBox()
        Me.c30 = New System.Windows.Forms.CheckBox()
        Me.c41 = New System.Windows.Forms.CheckBox()
        Me.c40 = New System.Windows.Forms.CheckBox()
        Me.c51 = New System.Windows.Forms.CheckBox()
        Me.c50 = New System.Windows.Forms.CheckBox()
        Me.c61 = New System.Windows.Forms.CheckBox()
        Me.c60 = New System.Windows.Forms.CheckBox()
        Me.c71 = New System.Windows.Forms.CheckBox()
        Me.c70 = New System.Windows.Forms.CheckBox()
        Me.c81 = New System.Windows.Forms.CheckBox()
        Me.c80 = New System.Windows.Forms.CheckBox()
        Me.c91 = New System.Windows.Forms.CheckBox()
        Me.c90 = New System.Windows.Forms.CheckBox()
        Me.c101 = New System.Windows.Forms.CheckBox()
        Me.c100 = New System.Windows.Forms.CheckBox()
        Me.c111 = New System.Windows.Forms.CheckBox()
        Me.c110 = New System.Windows.Forms.CheckBox()
        Me.c121 = New System.Windows.Forms.CheckBox()
        Me.c120 = New System.Windows.Forms.CheckBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.txtDir1200 = New System.Windows.Forms.TextBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.txtDir1100 = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.txtDir1000 = New System.Windows.Forms.TextBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.txtDir900 = New System.Windows.Forms.TextBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.txtDir800 = New System.Windows.Forms.TextBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.txtDir700 = New System.Windows.Forms.TextBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.txtDir600 = New System.Windows.Forms.TextBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.txtDir500 = New System.Windows.Forms.TextBox()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.txtDir400 = New System.Windows.Forms.TextBox()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.txtDir300 = New System.Windows.Forms.TextBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.txtDir200 = New System.Windows.Forms.TextBox()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.txtDir100 = New System.Windows.Forms.TextBox()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblStat = New System.Windows.Forms.Label()
        Me.c122 = New System.Windows.Forms.CheckBox()
        Me.c112 = New System.Windows.Forms.CheckBox()
        Me.c102 = New System.Windows.Forms.CheckBox()
        Me.c92 = New System.Windows.Forms.CheckBox()
        Me.c82 = New System.Windows.Forms.CheckBox()
        Me.c72 = New System.Windows.Forms.CheckBox()
        Me.c62 = New System.Windows.Forms.CheckBox()
        Me.c52 = New System.Windows.Forms.CheckBox()
        Me.c42 = New System.Windows.Forms.CheckBox()
        Me.c32 = New System.Windows.Forms.CheckBox()
        Me.c22 = New System.Windows.Forms.CheckBox()
        Me.c12 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpP = New System.Windows.Forms.GroupBox()
        Me.chkFileMask = New System.Windows.Forms.CheckBox()
        Me.lblSSH = New System.Windows.Forms.Label()
        Me.chkNoCheck = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpP.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(61, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Folder"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(374, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Last Back Up Date:"
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.White
        Me.txtDate.Location = New System.Drawing.Point(478, 28)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ReadOnly = True
        Me.txtDate.Size = New System.Drawing.Size(241, 20)
        Me.txtDate.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(347, 126)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Select"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtDir1
        '
        Me.txtDir1.BackColor = System.Drawing.Color.White
        Me.txtDir1.Location = New System.Drawing.Point(50, 128)
        Me.txtDir1.Name = "txtDir1"
        Me.txtDir1.Size = New System.Drawing.Size(291, 20)
        Me.txtDir1.TabIndex = 13
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Location = New System.Drawing.Point(347, 155)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "Select"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtDir2
        '
        Me.txtDir2.BackColor = System.Drawing.Color.White
        Me.txtDir2.Location = New System.Drawing.Point(50, 157)
        Me.txtDir2.Name = "txtDir2"
        Me.txtDir2.Size = New System.Drawing.Size(291, 20)
        Me.txtDir2.TabIndex = 16
        '
        'Button4
        '
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Location = New System.Drawing.Point(347, 184)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 21
        Me.Button4.Text = "Select"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtDir3
        '
        Me.txtDir3.BackColor = System.Drawing.Color.White
        Me.txtDir3.Location = New System.Drawing.Point(50, 186)
        Me.txtDir3.Name = "txtDir3"
        Me.txtDir3.Size = New System.Drawing.Size(291, 20)
        Me.txtDir3.TabIndex = 19
        '
        'Button5
        '
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.Location = New System.Drawing.Point(347, 213)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 24
        Me.Button5.Text = "Select"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtDir4
        '
        Me.txtDir4.BackColor = System.Drawing.Color.White
        Me.txtDir4.Location = New System.Drawing.Point(50, 215)
        Me.txtDir4.Name = "txtDir4"
        Me.txtDir4.Size = New System.Drawing.Size(291, 20)
        Me.txtDir4.TabIndex = 22
        '
        'Button6
        '
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.Location = New System.Drawing.Point(347, 242)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 27
        Me.Button6.Text = "Select"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'txtDir5
        '
        Me.txtDir5.BackColor = System.Drawing.Color.White
        Me.txtDir5.Location = New System.Drawing.Point(50, 244)
        Me.txtDir5.Name = "txtDir5"
        Me.txtDir5.Size = New System.Drawing.Size(291, 20)
        Me.txtDir5.TabIndex = 25
        '
        'Button7
        '
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button7.Location = New System.Drawing.Point(347, 271)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 30
        Me.Button7.Text = "Select"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'txtDir6
        '
        Me.txtDir6.BackColor = System.Drawing.Color.White
        Me.txtDir6.Location = New System.Drawing.Point(50, 273)
        Me.txtDir6.Name = "txtDir6"
        Me.txtDir6.Size = New System.Drawing.Size(291, 20)
        Me.txtDir6.TabIndex = 28
        '
        'Button8
        '
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button8.Location = New System.Drawing.Point(347, 442)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 42
        Me.Button8.Text = "Select"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'txtDir12
        '
        Me.txtDir12.BackColor = System.Drawing.Color.White
        Me.txtDir12.Location = New System.Drawing.Point(50, 444)
        Me.txtDir12.Name = "txtDir12"
        Me.txtDir12.Size = New System.Drawing.Size(291, 20)
        Me.txtDir12.TabIndex = 41
        '
        'Button9
        '
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.Location = New System.Drawing.Point(347, 413)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 23)
        Me.Button9.TabIndex = 40
        Me.Button9.Text = "Select"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'txtDir11
        '
        Me.txtDir11.BackColor = System.Drawing.Color.White
        Me.txtDir11.Location = New System.Drawing.Point(50, 415)
        Me.txtDir11.Name = "txtDir11"
        Me.txtDir11.Size = New System.Drawing.Size(291, 20)
        Me.txtDir11.TabIndex = 39
        '
        'Button10
        '
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.Location = New System.Drawing.Point(347, 384)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(75, 23)
        Me.Button10.TabIndex = 38
        Me.Button10.Text = "Select"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'txtDir10
        '
        Me.txtDir10.BackColor = System.Drawing.Color.White
        Me.txtDir10.Location = New System.Drawing.Point(50, 386)
        Me.txtDir10.Name = "txtDir10"
        Me.txtDir10.Size = New System.Drawing.Size(291, 20)
        Me.txtDir10.TabIndex = 37
        '
        'Button11
        '
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button11.Location = New System.Drawing.Point(347, 355)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(75, 23)
        Me.Button11.TabIndex = 36
        Me.Button11.Text = "Select"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'txtDir9
        '
        Me.txtDir9.BackColor = System.Drawing.Color.White
        Me.txtDir9.Location = New System.Drawing.Point(50, 357)
        Me.txtDir9.Name = "txtDir9"
        Me.txtDir9.Size = New System.Drawing.Size(291, 20)
        Me.txtDir9.TabIndex = 35
        '
        'Button12
        '
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button12.Location = New System.Drawing.Point(347, 326)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 34
        Me.Button12.Text = "Select"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'txtDir8
        '
        Me.txtDir8.BackColor = System.Drawing.Color.White
        Me.txtDir8.Location = New System.Drawing.Point(50, 328)
        Me.txtDir8.Name = "txtDir8"
        Me.txtDir8.Size = New System.Drawing.Size(291, 20)
        Me.txtDir8.TabIndex = 33
        '
        'Button13
        '
        Me.Button13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button13.Location = New System.Drawing.Point(347, 297)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 23)
        Me.Button13.TabIndex = 32
        Me.Button13.Text = "Select"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'txtDir7
        '
        Me.txtDir7.BackColor = System.Drawing.Color.White
        Me.txtDir7.Location = New System.Drawing.Point(50, 299)
        Me.txtDir7.Name = "txtDir7"
        Me.txtDir7.Size = New System.Drawing.Size(291, 20)
        Me.txtDir7.TabIndex = 31
        '
        'rtxLog
        '
        Me.rtxLog.BackColor = System.Drawing.Color.DarkBlue
        Me.rtxLog.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxLog.ForeColor = System.Drawing.Color.White
        Me.rtxLog.Location = New System.Drawing.Point(30, 90)
        Me.rtxLog.Name = "rtxLog"
        Me.rtxLog.Size = New System.Drawing.Size(946, 313)
        Me.rtxLog.TabIndex = 43
        Me.rtxLog.Text = ""
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(50, 540)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(184, 42)
        Me.btnSave.TabIndex = 44
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnBU
        '
        Me.btnBU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBU.Image = CType(resources.GetObject("btnBU.Image"), System.Drawing.Image)
        Me.btnBU.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBU.Location = New System.Drawing.Point(316, 540)
        Me.btnBU.Name = "btnBU"
        Me.btnBU.Size = New System.Drawing.Size(528, 42)
        Me.btnBU.TabIndex = 45
        Me.btnBU.Text = "BackUp"
        Me.btnBU.UseVisualStyleBackColor = True
        '
        'chkAuto
        '
        Me.chkAuto.AutoSize = True
        Me.chkAuto.Location = New System.Drawing.Point(862, 53)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(71, 17)
        Me.chkAuto.TabIndex = 46
        Me.chkAuto.Text = "Auto Run"
        Me.chkAuto.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(50, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(243, 58)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 47
        Me.PictureBox1.TabStop = False
        '
        'btnStop
        '
        Me.btnStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStop.Image = CType(resources.GetObject("btnStop.Image"), System.Drawing.Image)
        Me.btnStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStop.Location = New System.Drawing.Point(920, 540)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(81, 42)
        Me.btnStop.TabIndex = 48
        Me.btnStop.Text = "Stop"
        Me.btnStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'lblFTP
        '
        Me.lblFTP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFTP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTP.ForeColor = System.Drawing.Color.Red
        Me.lblFTP.Location = New System.Drawing.Point(221, 23)
        Me.lblFTP.Name = "lblFTP"
        Me.lblFTP.Size = New System.Drawing.Size(515, 18)
        Me.lblFTP.TabIndex = 49
        Me.lblFTP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button14
        '
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.Location = New System.Drawing.Point(953, 38)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(81, 42)
        Me.Button14.TabIndex = 50
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(537, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Service"
        '
        'c10
        '
        Me.c10.AutoSize = True
        Me.c10.Location = New System.Drawing.Point(502, 132)
        Me.c10.Name = "c10"
        Me.c10.Size = New System.Drawing.Size(46, 17)
        Me.c10.TabIndex = 52
        Me.c10.Text = "FTP"
        Me.c10.UseVisualStyleBackColor = True
        '
        'c11
        '
        Me.c11.AutoSize = True
        Me.c11.Location = New System.Drawing.Point(568, 130)
        Me.c11.Name = "c11"
        Me.c11.Size = New System.Drawing.Size(55, 17)
        Me.c11.TabIndex = 53
        Me.c11.Text = "Folder"
        Me.c11.UseVisualStyleBackColor = True
        '
        'c21
        '
        Me.c21.AutoSize = True
        Me.c21.Location = New System.Drawing.Point(568, 159)
        Me.c21.Name = "c21"
        Me.c21.Size = New System.Drawing.Size(55, 17)
        Me.c21.TabIndex = 55
        Me.c21.Text = "Folder"
        Me.c21.UseVisualStyleBackColor = True
        '
        'c20
        '
        Me.c20.AutoSize = True
        Me.c20.Location = New System.Drawing.Point(502, 161)
        Me.c20.Name = "c20"
        Me.c20.Size = New System.Drawing.Size(46, 17)
        Me.c20.TabIndex = 54
        Me.c20.Text = "FTP"
        Me.c20.UseVisualStyleBackColor = True
        '
        'c31
        '
        Me.c31.AutoSize = True
        Me.c31.Location = New System.Drawing.Point(568, 188)
        Me.c31.Name = "c31"
        Me.c31.Size = New System.Drawing.Size(55, 17)
        Me.c31.TabIndex = 57
        Me.c31.Text = "Folder"
        Me.c31.UseVisualStyleBackColor = True
        '
        'c30
        '
        Me.c30.AutoSize = True
        Me.c30.Location = New System.Drawing.Point(502, 190)
        Me.c30.Name = "c30"
        Me.c30.Size = New System.Drawing.Size(46, 17)
        Me.c30.TabIndex = 56
        Me.c30.Text = "FTP"
        Me.c30.UseVisualStyleBackColor = True
        '
        'c41
        '
        Me.c41.AutoSize = True
        Me.c41.Location = New System.Drawing.Point(568, 217)
        Me.c41.Name = "c41"
        Me.c41.Size = New System.Drawing.Size(55, 17)
        Me.c41.TabIndex = 59
        Me.c41.Text = "Folder"
        Me.c41.UseVisualStyleBackColor = True
        '
        'c40
        '
        Me.c40.AutoSize = True
        Me.c40.Location = New System.Drawing.Point(502, 219)
        Me.c40.Name = "c40"
        Me.c40.Size = New System.Drawing.Size(46, 17)
        Me.c40.TabIndex = 58
        Me.c40.Text = "FTP"
        Me.c40.UseVisualStyleBackColor = True
        '
        'c51
        '
        Me.c51.AutoSize = True
        Me.c51.Location = New System.Drawing.Point(568, 246)
        Me.c51.Name = "c51"
        Me.c51.Size = New System.Drawing.Size(55, 17)
        Me.c51.TabIndex = 61
        Me.c51.Text = "Folder"
        Me.c51.UseVisualStyleBackColor = True
        '
        'c50
        '
        Me.c50.AutoSize = True
        Me.c50.Location = New System.Drawing.Point(502, 248)
        Me.c50.Name = "c50"
        Me.c50.Size = New System.Drawing.Size(46, 17)
        Me.c50.TabIndex = 60
        Me.c50.Text = "FTP"
        Me.c50.UseVisualStyleBackColor = True
        '
        'c61
        '
        Me.c61.AutoSize = True
        Me.c61.Location = New System.Drawing.Point(568, 275)
        Me.c61.Name = "c61"
        Me.c61.Size = New System.Drawing.Size(55, 17)
        Me.c61.TabIndex = 63
        Me.c61.Text = "Folder"
        Me.c61.UseVisualStyleBackColor = True
        '
        'c60
        '
        Me.c60.AutoSize = True
        Me.c60.Location = New System.Drawing.Point(502, 277)
        Me.c60.Name = "c60"
        Me.c60.Size = New System.Drawing.Size(46, 17)
        Me.c60.TabIndex = 62
        Me.c60.Text = "FTP"
        Me.c60.UseVisualStyleBackColor = True
        '
        'c71
        '
        Me.c71.AutoSize = True
        Me.c71.Location = New System.Drawing.Point(568, 301)
        Me.c71.Name = "c71"
        Me.c71.Size = New System.Drawing.Size(55, 17)
        Me.c71.TabIndex = 65
        Me.c71.Text = "Folder"
        Me.c71.UseVisualStyleBackColor = True
        '
        'c70
        '
        Me.c70.AutoSize = True
        Me.c70.Location = New System.Drawing.Point(502, 303)
        Me.c70.Name = "c70"
        Me.c70.Size = New System.Drawing.Size(46, 17)
        Me.c70.TabIndex = 64
        Me.c70.Text = "FTP"
        Me.c70.UseVisualStyleBackColor = True
        '
        'c81
        '
        Me.c81.AutoSize = True
        Me.c81.Location = New System.Drawing.Point(568, 330)
        Me.c81.Name = "c81"
        Me.c81.Size = New System.Drawing.Size(55, 17)
        Me.c81.TabIndex = 67
        Me.c81.Text = "Folder"
        Me.c81.UseVisualStyleBackColor = True
        '
        'c80
        '
        Me.c80.AutoSize = True
        Me.c80.Location = New System.Drawing.Point(502, 332)
        Me.c80.Name = "c80"
        Me.c80.Size = New System.Drawing.Size(46, 17)
        Me.c80.TabIndex = 66
        Me.c80.Text = "FTP"
        Me.c80.UseVisualStyleBackColor = True
        '
        'c91
        '
        Me.c91.AutoSize = True
        Me.c91.Location = New System.Drawing.Point(568, 359)
        Me.c91.Name = "c91"
        Me.c91.Size = New System.Drawing.Size(55, 17)
        Me.c91.TabIndex = 69
        Me.c91.Text = "Folder"
        Me.c91.UseVisualStyleBackColor = True
        '
        'c90
        '
        Me.c90.AutoSize = True
        Me.c90.Location = New System.Drawing.Point(502, 361)
        Me.c90.Name = "c90"
        Me.c90.Size = New System.Drawing.Size(46, 17)
        Me.c90.TabIndex = 68
        Me.c90.Text = "FTP"
        Me.c90.UseVisualStyleBackColor = True
        '
        'c101
        '
        Me.c101.AutoSize = True
        Me.c101.Location = New System.Drawing.Point(568, 388)
        Me.c101.Name = "c101"
        Me.c101.Size = New System.Drawing.Size(55, 17)
        Me.c101.TabIndex = 71
        Me.c101.Text = "Folder"
        Me.c101.UseVisualStyleBackColor = True
        '
        'c100
        '
        Me.c100.AutoSize = True
        Me.c100.Location = New System.Drawing.Point(502, 390)
        Me.c100.Name = "c100"
        Me.c100.Size = New System.Drawing.Size(46, 17)
        Me.c100.TabIndex = 70
        Me.c100.Text = "FTP"
        Me.c100.UseVisualStyleBackColor = True
        '
        'c111
        '
        Me.c111.AutoSize = True
        Me.c111.Location = New System.Drawing.Point(568, 417)
        Me.c111.Name = "c111"
        Me.c111.Size = New System.Drawing.Size(55, 17)
        Me.c111.TabIndex = 73
        Me.c111.Text = "Folder"
        Me.c111.UseVisualStyleBackColor = True
        '
        'c110
        '
        Me.c110.AutoSize = True
        Me.c110.Location = New System.Drawing.Point(502, 419)
        Me.c110.Name = "c110"
        Me.c110.Size = New System.Drawing.Size(46, 17)
        Me.c110.TabIndex = 72
        Me.c110.Text = "FTP"
        Me.c110.UseVisualStyleBackColor = True
        '
        'c121
        '
        Me.c121.AutoSize = True
        Me.c121.Location = New System.Drawing.Point(568, 446)
        Me.c121.Name = "c121"
        Me.c121.Size = New System.Drawing.Size(55, 17)
        Me.c121.TabIndex = 75
        Me.c121.Text = "Folder"
        Me.c121.UseVisualStyleBackColor = True
        '
        'c120
        '
        Me.c120.AutoSize = True
        Me.c120.Location = New System.Drawing.Point(502, 448)
        Me.c120.Name = "c120"
        Me.c120.Size = New System.Drawing.Size(46, 17)
        Me.c120.TabIndex = 74
        Me.c120.Text = "FTP"
        Me.c120.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button15.Enabled = False
        Me.Button15.Location = New System.Drawing.Point(941, 442)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 99
        Me.Button15.Text = "Select"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'txtDir1200
        '
        Me.txtDir1200.BackColor = System.Drawing.Color.White
        Me.txtDir1200.Enabled = False
        Me.txtDir1200.Location = New System.Drawing.Point(640, 444)
        Me.txtDir1200.Name = "txtDir1200"
        Me.txtDir1200.Size = New System.Drawing.Size(284, 20)
        Me.txtDir1200.TabIndex = 98
        '
        'Button16
        '
        Me.Button16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button16.Enabled = False
        Me.Button16.Location = New System.Drawing.Point(941, 413)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 23)
        Me.Button16.TabIndex = 97
        Me.Button16.Text = "Select"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'txtDir1100
        '
        Me.txtDir1100.BackColor = System.Drawing.Color.White
        Me.txtDir1100.Enabled = False
        Me.txtDir1100.Location = New System.Drawing.Point(640, 415)
        Me.txtDir1100.Name = "txtDir1100"
        Me.txtDir1100.Size = New System.Drawing.Size(284, 20)
        Me.txtDir1100.TabIndex = 96
        '
        'Button17
        '
        Me.Button17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button17.Enabled = False
        Me.Button17.Location = New System.Drawing.Point(941, 384)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(75, 23)
        Me.Button17.TabIndex = 95
        Me.Button17.Text = "Select"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'txtDir1000
        '
        Me.txtDir1000.BackColor = System.Drawing.Color.White
        Me.txtDir1000.Enabled = False
        Me.txtDir1000.Location = New System.Drawing.Point(640, 386)
        Me.txtDir1000.Name = "txtDir1000"
        Me.txtDir1000.Size = New System.Drawing.Size(284, 20)
        Me.txtDir1000.TabIndex = 94
        '
        'Button18
        '
        Me.Button18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button18.Enabled = False
        Me.Button18.Location = New System.Drawing.Point(941, 355)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(75, 23)
        Me.Button18.TabIndex = 93
        Me.Button18.Text = "Select"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'txtDir900
        '
        Me.txtDir900.BackColor = System.Drawing.Color.White
        Me.txtDir900.Enabled = False
        Me.txtDir900.Location = New System.Drawing.Point(640, 357)
        Me.txtDir900.Name = "txtDir900"
        Me.txtDir900.Size = New System.Drawing.Size(284, 20)
        Me.txtDir900.TabIndex = 92
        '
        'Button19
        '
        Me.Button19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button19.Enabled = False
        Me.Button19.Location = New System.Drawing.Point(941, 326)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(75, 23)
        Me.Button19.TabIndex = 91
        Me.Button19.Text = "Select"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'txtDir800
        '
        Me.txtDir800.BackColor = System.Drawing.Color.White
        Me.txtDir800.Enabled = False
        Me.txtDir800.Location = New System.Drawing.Point(640, 328)
        Me.txtDir800.Name = "txtDir800"
        Me.txtDir800.Size = New System.Drawing.Size(284, 20)
        Me.txtDir800.TabIndex = 90
        '
        'Button20
        '
        Me.Button20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button20.Enabled = False
        Me.Button20.Location = New System.Drawing.Point(941, 297)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(75, 23)
        Me.Button20.TabIndex = 89
        Me.Button20.Text = "Select"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'txtDir700
        '
        Me.txtDir700.BackColor = System.Drawing.Color.White
        Me.txtDir700.Enabled = False
        Me.txtDir700.Location = New System.Drawing.Point(640, 299)
        Me.txtDir700.Name = "txtDir700"
        Me.txtDir700.Size = New System.Drawing.Size(284, 20)
        Me.txtDir700.TabIndex = 88
        '
        'Button21
        '
        Me.Button21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button21.Enabled = False
        Me.Button21.Location = New System.Drawing.Point(941, 271)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(75, 23)
        Me.Button21.TabIndex = 87
        Me.Button21.Text = "Select"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'txtDir600
        '
        Me.txtDir600.BackColor = System.Drawing.Color.White
        Me.txtDir600.Enabled = False
        Me.txtDir600.Location = New System.Drawing.Point(640, 273)
        Me.txtDir600.Name = "txtDir600"
        Me.txtDir600.Size = New System.Drawing.Size(284, 20)
        Me.txtDir600.TabIndex = 86
        '
        'Button22
        '
        Me.Button22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button22.Enabled = False
        Me.Button22.Location = New System.Drawing.Point(941, 242)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(75, 23)
        Me.Button22.TabIndex = 85
        Me.Button22.Text = "Select"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'txtDir500
        '
        Me.txtDir500.BackColor = System.Drawing.Color.White
        Me.txtDir500.Enabled = False
        Me.txtDir500.Location = New System.Drawing.Point(640, 244)
        Me.txtDir500.Name = "txtDir500"
        Me.txtDir500.Size = New System.Drawing.Size(284, 20)
        Me.txtDir500.TabIndex = 84
        '
        'Button23
        '
        Me.Button23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button23.Enabled = False
        Me.Button23.Location = New System.Drawing.Point(941, 213)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(75, 23)
        Me.Button23.TabIndex = 83
        Me.Button23.Text = "Select"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'txtDir400
        '
        Me.txtDir400.BackColor = System.Drawing.Color.White
        Me.txtDir400.Enabled = False
        Me.txtDir400.Location = New System.Drawing.Point(640, 215)
        Me.txtDir400.Name = "txtDir400"
        Me.txtDir400.Size = New System.Drawing.Size(284, 20)
        Me.txtDir400.TabIndex = 82
        '
        'Button24
        '
        Me.Button24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button24.Enabled = False
        Me.Button24.Location = New System.Drawing.Point(941, 184)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(75, 23)
        Me.Button24.TabIndex = 81
        Me.Button24.Text = "Select"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'txtDir300
        '
        Me.txtDir300.BackColor = System.Drawing.Color.White
        Me.txtDir300.Enabled = False
        Me.txtDir300.Location = New System.Drawing.Point(640, 186)
        Me.txtDir300.Name = "txtDir300"
        Me.txtDir300.Size = New System.Drawing.Size(284, 20)
        Me.txtDir300.TabIndex = 80
        '
        'Button25
        '
        Me.Button25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button25.Enabled = False
        Me.Button25.Location = New System.Drawing.Point(941, 155)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(75, 23)
        Me.Button25.TabIndex = 79
        Me.Button25.Text = "Select"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'txtDir200
        '
        Me.txtDir200.BackColor = System.Drawing.Color.White
        Me.txtDir200.Enabled = False
        Me.txtDir200.Location = New System.Drawing.Point(640, 157)
        Me.txtDir200.Name = "txtDir200"
        Me.txtDir200.Size = New System.Drawing.Size(284, 20)
        Me.txtDir200.TabIndex = 78
        '
        'Button26
        '
        Me.Button26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button26.Enabled = False
        Me.Button26.Location = New System.Drawing.Point(941, 126)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(75, 23)
        Me.Button26.TabIndex = 77
        Me.Button26.Text = "Select"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'txtDir100
        '
        Me.txtDir100.BackColor = System.Drawing.Color.White
        Me.txtDir100.Enabled = False
        Me.txtDir100.Location = New System.Drawing.Point(640, 128)
        Me.txtDir100.Name = "txtDir100"
        Me.txtDir100.Size = New System.Drawing.Size(284, 20)
        Me.txtDir100.TabIndex = 76
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(369, 80)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(0, 13)
        Me.lblTime.TabIndex = 100
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(972, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 101
        Me.Label3.Text = "V5.0.1"
        '
        'lblStat
        '
        Me.lblStat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStat.ForeColor = System.Drawing.Color.Red
        Me.lblStat.Location = New System.Drawing.Point(221, 44)
        Me.lblStat.Name = "lblStat"
        Me.lblStat.Size = New System.Drawing.Size(515, 18)
        Me.lblStat.TabIndex = 102
        Me.lblStat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'c122
        '
        Me.c122.AutoSize = True
        Me.c122.Location = New System.Drawing.Point(438, 448)
        Me.c122.Name = "c122"
        Me.c122.Size = New System.Drawing.Size(48, 17)
        Me.c122.TabIndex = 114
        Me.c122.Text = "True"
        Me.c122.UseVisualStyleBackColor = True
        '
        'c112
        '
        Me.c112.AutoSize = True
        Me.c112.Location = New System.Drawing.Point(438, 419)
        Me.c112.Name = "c112"
        Me.c112.Size = New System.Drawing.Size(48, 17)
        Me.c112.TabIndex = 113
        Me.c112.Text = "True"
        Me.c112.UseVisualStyleBackColor = True
        '
        'c102
        '
        Me.c102.AutoSize = True
        Me.c102.Location = New System.Drawing.Point(438, 390)
        Me.c102.Name = "c102"
        Me.c102.Size = New System.Drawing.Size(48, 17)
        Me.c102.TabIndex = 112
        Me.c102.Text = "True"
        Me.c102.UseVisualStyleBackColor = True
        '
        'c92
        '
        Me.c92.AutoSize = True
        Me.c92.Location = New System.Drawing.Point(438, 361)
        Me.c92.Name = "c92"
        Me.c92.Size = New System.Drawing.Size(48, 17)
        Me.c92.TabIndex = 111
        Me.c92.Text = "True"
        Me.c92.UseVisualStyleBackColor = True
        '
        'c82
        '
        Me.c82.AutoSize = True
        Me.c82.Location = New System.Drawing.Point(438, 332)
        Me.c82.Name = "c82"
        Me.c82.Size = New System.Drawing.Size(48, 17)
        Me.c82.TabIndex = 110
        Me.c82.Text = "True"
        Me.c82.UseVisualStyleBackColor = True
        '
        'c72
        '
        Me.c72.AutoSize = True
        Me.c72.Location = New System.Drawing.Point(438, 303)
        Me.c72.Name = "c72"
        Me.c72.Size = New System.Drawing.Size(48, 17)
        Me.c72.TabIndex = 109
        Me.c72.Text = "True"
        Me.c72.UseVisualStyleBackColor = True
        '
        'c62
        '
        Me.c62.AutoSize = True
        Me.c62.Location = New System.Drawing.Point(438, 277)
        Me.c62.Name = "c62"
        Me.c62.Size = New System.Drawing.Size(48, 17)
        Me.c62.TabIndex = 108
        Me.c62.Text = "True"
        Me.c62.UseVisualStyleBackColor = True
        '
        'c52
        '
        Me.c52.AutoSize = True
        Me.c52.Location = New System.Drawing.Point(438, 248)
        Me.c52.Name = "c52"
        Me.c52.Size = New System.Drawing.Size(48, 17)
        Me.c52.TabIndex = 107
        Me.c52.Text = "True"
        Me.c52.UseVisualStyleBackColor = True
        '
        'c42
        '
        Me.c42.AutoSize = True
        Me.c42.Location = New System.Drawing.Point(438, 219)
        Me.c42.Name = "c42"
        Me.c42.Size = New System.Drawing.Size(48, 17)
        Me.c42.TabIndex = 106
        Me.c42.Text = "True"
        Me.c42.UseVisualStyleBackColor = True
        '
        'c32
        '
        Me.c32.AutoSize = True
        Me.c32.Location = New System.Drawing.Point(438, 190)
        Me.c32.Name = "c32"
        Me.c32.Size = New System.Drawing.Size(48, 17)
        Me.c32.TabIndex = 105
        Me.c32.Text = "True"
        Me.c32.UseVisualStyleBackColor = True
        '
        'c22
        '
        Me.c22.AutoSize = True
        Me.c22.Location = New System.Drawing.Point(438, 161)
        Me.c22.Name = "c22"
        Me.c22.Size = New System.Drawing.Size(48, 17)
        Me.c22.TabIndex = 104
        Me.c22.Text = "True"
        Me.c22.UseVisualStyleBackColor = True
        '
        'c12
        '
        Me.c12.AutoSize = True
        Me.c12.Location = New System.Drawing.Point(438, 132)
        Me.c12.Name = "c12"
        Me.c12.Size = New System.Drawing.Size(48, 17)
        Me.c12.TabIndex = 103
        Me.c12.Text = "True"
        Me.c12.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(425, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 115
        Me.Label4.Text = "Folder Filter"
        '
        'grpP
        '
        Me.grpP.Controls.Add(Me.rtxLog)
        Me.grpP.Controls.Add(Me.lblFTP)
        Me.grpP.Controls.Add(Me.lblStat)
        Me.grpP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpP.Location = New System.Drawing.Point(35, 96)
        Me.grpP.Name = "grpP"
        Me.grpP.Size = New System.Drawing.Size(31, 26)
        Me.grpP.TabIndex = 116
        Me.grpP.TabStop = False
        Me.grpP.Text = "Back Up In Progress"
        Me.grpP.Visible = False
        '
        'chkFileMask
        '
        Me.chkFileMask.AutoSize = True
        Me.chkFileMask.BackColor = System.Drawing.Color.White
        Me.chkFileMask.Location = New System.Drawing.Point(490, 57)
        Me.chkFileMask.Name = "chkFileMask"
        Me.chkFileMask.Size = New System.Drawing.Size(97, 17)
        Me.chkFileMask.TabIndex = 118
        Me.chkFileMask.Text = "File Mask Date"
        Me.chkFileMask.UseVisualStyleBackColor = False
        '
        'lblSSH
        '
        Me.lblSSH.AutoSize = True
        Me.lblSSH.BackColor = System.Drawing.Color.Yellow
        Me.lblSSH.Location = New System.Drawing.Point(374, 58)
        Me.lblSSH.Name = "lblSSH"
        Me.lblSSH.Size = New System.Drawing.Size(75, 13)
        Me.lblSSH.TabIndex = 119
        Me.lblSSH.Text = "SFTP w/SSH:"
        '
        'chkNoCheck
        '
        Me.chkNoCheck.AutoSize = True
        Me.chkNoCheck.BackColor = System.Drawing.Color.White
        Me.chkNoCheck.Location = New System.Drawing.Point(628, 58)
        Me.chkNoCheck.Name = "chkNoCheck"
        Me.chkNoCheck.Size = New System.Drawing.Size(76, 17)
        Me.chkNoCheck.TabIndex = 120
        Me.chkNoCheck.Text = "File In Use"
        Me.chkNoCheck.UseVisualStyleBackColor = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1063, 594)
        Me.Controls.Add(Me.chkNoCheck)
        Me.Controls.Add(Me.lblSSH)
        Me.Controls.Add(Me.chkFileMask)
        Me.Controls.Add(Me.grpP)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.c122)
        Me.Controls.Add(Me.c112)
        Me.Controls.Add(Me.c102)
        Me.Controls.Add(Me.c92)
        Me.Controls.Add(Me.c82)
        Me.Controls.Add(Me.c72)
        Me.Controls.Add(Me.c62)
        Me.Controls.Add(Me.c52)
        Me.Controls.Add(Me.c42)
        Me.Controls.Add(Me.c32)
        Me.Controls.Add(Me.c22)
        Me.Controls.Add(Me.c12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.txtDir1200)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.txtDir1100)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.txtDir1000)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.txtDir900)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.txtDir800)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.txtDir700)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.txtDir600)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.txtDir500)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.txtDir400)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.txtDir300)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.txtDir200)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.txtDir100)
        Me.Controls.Add(Me.c121)
        Me.Controls.Add(Me.c120)
        Me.Controls.Add(Me.c111)
        Me.Controls.Add(Me.c110)
        Me.Controls.Add(Me.c101)
        Me.Controls.Add(Me.c100)
        Me.Controls.Add(Me.c91)
        Me.Controls.Add(Me.c90)
        Me.Controls.Add(Me.c81)
        Me.Controls.Add(Me.c80)
        Me.Controls.Add(Me.c71)
        Me.Controls.Add(Me.c70)
        Me.Controls.Add(Me.c61)
        Me.Controls.Add(Me.c60)
        Me.Controls.Add(Me.c51)
        Me.Controls.Add(Me.c50)
        Me.Controls.Add(Me.c41)
        Me.Controls.Add(Me.c40)
        Me.Controls.Add(Me.c31)
        Me.Controls.Add(Me.c30)
        Me.Controls.Add(Me.c21)
        Me.Controls.Add(Me.c20)
        Me.Controls.Add(Me.c11)
        Me.Controls.Add(Me.c10)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkAuto)
        Me.Controls.Add(Me.btnBU)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.txtDir12)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.txtDir11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.txtDir10)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.txtDir9)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.txtDir8)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.txtDir7)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.txtDir6)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.txtDir5)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.txtDir4)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtDir3)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtDir2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtDir1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contoso FTP - Cloud Backup"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpP.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
