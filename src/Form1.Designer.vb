<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TskReqLBL = New System.Windows.Forms.Label
        Me.selectformatBTN = New System.Windows.Forms.Button
        Me.StatusGB = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TskErrLBL = New System.Windows.Forms.Label
        Me.TskOkLBL = New System.Windows.Forms.Label
        Me.TskQueLBL = New System.Windows.Forms.Label
        Me.RB9 = New System.Windows.Forms.RadioButton
        Me.RB8 = New System.Windows.Forms.RadioButton
        Me.RB7 = New System.Windows.Forms.RadioButton
        Me.RB6 = New System.Windows.Forms.RadioButton
        Me.RB5 = New System.Windows.Forms.RadioButton
        Me.RB4 = New System.Windows.Forms.RadioButton
        Me.RB3 = New System.Windows.Forms.RadioButton
        Me.RB2 = New System.Windows.Forms.RadioButton
        Me.RB1 = New System.Windows.Forms.RadioButton
        Me.RB0 = New System.Windows.Forms.RadioButton
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.OdirLBL = New System.Windows.Forms.Label
        Me.selfileLBL = New System.Windows.Forms.Label
        Me.newfilsizeLBL = New System.Windows.Forms.Label
        Me.curfilsizeLBL = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SelFilLBL = New System.Windows.Forms.Label
        Me.findfileBTN = New System.Windows.Forms.Button
        Me.Do_it = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ProcessCurrentCB = New System.Windows.Forms.CheckBox
        Me.modBTN = New System.Windows.Forms.Button
        Me.delBTN = New System.Windows.Forms.Button
        Me.StartUpAutoCB = New System.Windows.Forms.CheckBox
        Me.addBTN = New System.Windows.Forms.Button
        Me.autostartBTN = New System.Windows.Forms.Button
        Me.InFolderCLV = New System.Windows.Forms.ListView
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DBGstartCB = New System.Windows.Forms.CheckBox
        Me.DBGtaskCB = New System.Windows.Forms.CheckBox
        Me.DBGfilesCB = New System.Windows.Forms.CheckBox
        Me.DBGwatchCB = New System.Windows.Forms.CheckBox
        Me.FswQueTmr = New System.Windows.Forms.Timer(Me.components)
        Me.ActivityTmr = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDLG = New System.Windows.Forms.OpenFileDialog
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ActColHdr1 = New System.Windows.Forms.ColumnHeader
        Me.ClrBTN = New System.Windows.Forms.Button
        Me.InitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusGB.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TskReqLBL
        '
        Me.TskReqLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TskReqLBL.Location = New System.Drawing.Point(6, 71)
        Me.TskReqLBL.Name = "TskReqLBL"
        Me.TskReqLBL.Size = New System.Drawing.Size(36, 17)
        Me.TskReqLBL.TabIndex = 38
        '
        'selectformatBTN
        '
        Me.selectformatBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.selectformatBTN.BackColor = System.Drawing.Color.Lime
        Me.selectformatBTN.Location = New System.Drawing.Point(300, 16)
        Me.selectformatBTN.Name = "selectformatBTN"
        Me.selectformatBTN.Size = New System.Drawing.Size(59, 26)
        Me.selectformatBTN.TabIndex = 8
        Me.selectformatBTN.TabStop = False
        Me.selectformatBTN.Text = "FileSpec"
        Me.selectformatBTN.UseVisualStyleBackColor = False
        '
        'StatusGB
        '
        Me.StatusGB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusGB.Controls.Add(Me.Label7)
        Me.StatusGB.Controls.Add(Me.Label6)
        Me.StatusGB.Controls.Add(Me.Label5)
        Me.StatusGB.Controls.Add(Me.TskReqLBL)
        Me.StatusGB.Controls.Add(Me.TskErrLBL)
        Me.StatusGB.Controls.Add(Me.TskOkLBL)
        Me.StatusGB.Controls.Add(Me.TskQueLBL)
        Me.StatusGB.Controls.Add(Me.RB9)
        Me.StatusGB.Controls.Add(Me.RB8)
        Me.StatusGB.Controls.Add(Me.RB7)
        Me.StatusGB.Controls.Add(Me.RB6)
        Me.StatusGB.Controls.Add(Me.RB5)
        Me.StatusGB.Controls.Add(Me.RB4)
        Me.StatusGB.Controls.Add(Me.RB3)
        Me.StatusGB.Controls.Add(Me.RB2)
        Me.StatusGB.Controls.Add(Me.RB1)
        Me.StatusGB.Controls.Add(Me.RB0)
        Me.StatusGB.Controls.Add(Me.ProgressBar1)
        Me.StatusGB.Controls.Add(Me.OdirLBL)
        Me.StatusGB.Controls.Add(Me.selfileLBL)
        Me.StatusGB.Controls.Add(Me.newfilsizeLBL)
        Me.StatusGB.Controls.Add(Me.curfilsizeLBL)
        Me.StatusGB.Controls.Add(Me.Label3)
        Me.StatusGB.Location = New System.Drawing.Point(4, 53)
        Me.StatusGB.Name = "StatusGB"
        Me.StatusGB.Size = New System.Drawing.Size(481, 93)
        Me.StatusGB.TabIndex = 12
        Me.StatusGB.TabStop = False
        Me.StatusGB.Text = "Current Activity"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(45, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "ReQ"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(45, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Err"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(45, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Ok"
        '
        'TskErrLBL
        '
        Me.TskErrLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TskErrLBL.Location = New System.Drawing.Point(6, 54)
        Me.TskErrLBL.Name = "TskErrLBL"
        Me.TskErrLBL.Size = New System.Drawing.Size(36, 17)
        Me.TskErrLBL.TabIndex = 37
        '
        'TskOkLBL
        '
        Me.TskOkLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TskOkLBL.Location = New System.Drawing.Point(6, 37)
        Me.TskOkLBL.Name = "TskOkLBL"
        Me.TskOkLBL.Size = New System.Drawing.Size(36, 17)
        Me.TskOkLBL.TabIndex = 36
        '
        'TskQueLBL
        '
        Me.TskQueLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TskQueLBL.Location = New System.Drawing.Point(6, 19)
        Me.TskQueLBL.Name = "TskQueLBL"
        Me.TskQueLBL.Size = New System.Drawing.Size(36, 17)
        Me.TskQueLBL.TabIndex = 34
        '
        'RB9
        '
        Me.RB9.AutoSize = True
        Me.RB9.BackColor = System.Drawing.Color.LightGray
        Me.RB9.Location = New System.Drawing.Point(442, 17)
        Me.RB9.Name = "RB9"
        Me.RB9.Size = New System.Drawing.Size(31, 17)
        Me.RB9.TabIndex = 32
        Me.RB9.TabStop = True
        Me.RB9.Tag = "9"
        Me.RB9.Text = "9"
        Me.RB9.UseVisualStyleBackColor = False
        '
        'RB8
        '
        Me.RB8.AutoSize = True
        Me.RB8.BackColor = System.Drawing.Color.LightGray
        Me.RB8.Location = New System.Drawing.Point(405, 17)
        Me.RB8.Name = "RB8"
        Me.RB8.Size = New System.Drawing.Size(31, 17)
        Me.RB8.TabIndex = 31
        Me.RB8.TabStop = True
        Me.RB8.Tag = "8"
        Me.RB8.Text = "8"
        Me.RB8.UseVisualStyleBackColor = False
        '
        'RB7
        '
        Me.RB7.AutoSize = True
        Me.RB7.BackColor = System.Drawing.Color.LightGray
        Me.RB7.Location = New System.Drawing.Point(368, 17)
        Me.RB7.Name = "RB7"
        Me.RB7.Size = New System.Drawing.Size(31, 17)
        Me.RB7.TabIndex = 30
        Me.RB7.TabStop = True
        Me.RB7.Tag = "7"
        Me.RB7.Text = "7"
        Me.RB7.UseVisualStyleBackColor = False
        '
        'RB6
        '
        Me.RB6.AutoSize = True
        Me.RB6.BackColor = System.Drawing.Color.LightGray
        Me.RB6.Location = New System.Drawing.Point(331, 17)
        Me.RB6.Name = "RB6"
        Me.RB6.Size = New System.Drawing.Size(31, 17)
        Me.RB6.TabIndex = 29
        Me.RB6.TabStop = True
        Me.RB6.Tag = "6"
        Me.RB6.Text = "6"
        Me.RB6.UseVisualStyleBackColor = False
        '
        'RB5
        '
        Me.RB5.AutoSize = True
        Me.RB5.BackColor = System.Drawing.Color.LightGray
        Me.RB5.Location = New System.Drawing.Point(296, 17)
        Me.RB5.Name = "RB5"
        Me.RB5.Size = New System.Drawing.Size(31, 17)
        Me.RB5.TabIndex = 28
        Me.RB5.TabStop = True
        Me.RB5.Tag = "5"
        Me.RB5.Text = "5"
        Me.RB5.UseVisualStyleBackColor = False
        '
        'RB4
        '
        Me.RB4.AutoSize = True
        Me.RB4.BackColor = System.Drawing.Color.LightGray
        Me.RB4.Location = New System.Drawing.Point(259, 17)
        Me.RB4.Name = "RB4"
        Me.RB4.Size = New System.Drawing.Size(31, 17)
        Me.RB4.TabIndex = 27
        Me.RB4.TabStop = True
        Me.RB4.Tag = "4"
        Me.RB4.Text = "4"
        Me.RB4.UseVisualStyleBackColor = False
        '
        'RB3
        '
        Me.RB3.AutoSize = True
        Me.RB3.BackColor = System.Drawing.Color.LightGray
        Me.RB3.Location = New System.Drawing.Point(222, 17)
        Me.RB3.Name = "RB3"
        Me.RB3.Size = New System.Drawing.Size(31, 17)
        Me.RB3.TabIndex = 26
        Me.RB3.TabStop = True
        Me.RB3.Tag = "3"
        Me.RB3.Text = "3"
        Me.RB3.UseVisualStyleBackColor = False
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.BackColor = System.Drawing.Color.LightGray
        Me.RB2.Location = New System.Drawing.Point(185, 17)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(31, 17)
        Me.RB2.TabIndex = 25
        Me.RB2.TabStop = True
        Me.RB2.Tag = "2"
        Me.RB2.Text = "2"
        Me.RB2.UseVisualStyleBackColor = False
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.BackColor = System.Drawing.Color.LightGray
        Me.RB1.Location = New System.Drawing.Point(148, 17)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(31, 17)
        Me.RB1.TabIndex = 24
        Me.RB1.TabStop = True
        Me.RB1.Tag = "1"
        Me.RB1.Text = "1"
        Me.RB1.UseVisualStyleBackColor = False
        '
        'RB0
        '
        Me.RB0.BackColor = System.Drawing.Color.LightGray
        Me.RB0.Checked = True
        Me.RB0.Location = New System.Drawing.Point(78, 17)
        Me.RB0.Name = "RB0"
        Me.RB0.Size = New System.Drawing.Size(64, 17)
        Me.RB0.TabIndex = 23
        Me.RB0.TabStop = True
        Me.RB0.Tag = "0"
        Me.RB0.Text = "Manual"
        Me.RB0.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(148, 74)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(327, 13)
        Me.ProgressBar1.TabIndex = 22
        '
        'OdirLBL
        '
        Me.OdirLBL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OdirLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OdirLBL.Location = New System.Drawing.Point(148, 54)
        Me.OdirLBL.Name = "OdirLBL"
        Me.OdirLBL.Size = New System.Drawing.Size(327, 17)
        Me.OdirLBL.TabIndex = 21
        '
        'selfileLBL
        '
        Me.selfileLBL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.selfileLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.selfileLBL.Location = New System.Drawing.Point(148, 37)
        Me.selfileLBL.Name = "selfileLBL"
        Me.selfileLBL.Size = New System.Drawing.Size(327, 17)
        Me.selfileLBL.TabIndex = 20
        '
        'newfilsizeLBL
        '
        Me.newfilsizeLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.newfilsizeLBL.Location = New System.Drawing.Point(78, 54)
        Me.newfilsizeLBL.Name = "newfilsizeLBL"
        Me.newfilsizeLBL.Size = New System.Drawing.Size(64, 17)
        Me.newfilsizeLBL.TabIndex = 19
        '
        'curfilsizeLBL
        '
        Me.curfilsizeLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.curfilsizeLBL.Location = New System.Drawing.Point(78, 37)
        Me.curfilsizeLBL.Name = "curfilsizeLBL"
        Me.curfilsizeLBL.Size = New System.Drawing.Size(64, 17)
        Me.curfilsizeLBL.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(42, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Task"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SelFilLBL)
        Me.GroupBox1.Controls.Add(Me.selectformatBTN)
        Me.GroupBox1.Controls.Add(Me.findfileBTN)
        Me.GroupBox1.Controls.Add(Me.Do_it)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(423, 48)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Manual File Copy and Reformat / File Spec Test"
        '
        'SelFilLBL
        '
        Me.SelFilLBL.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SelFilLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SelFilLBL.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelFilLBL.Location = New System.Drawing.Point(75, 16)
        Me.SelFilLBL.Name = "SelFilLBL"
        Me.SelFilLBL.Size = New System.Drawing.Size(224, 25)
        Me.SelFilLBL.TabIndex = 9
        Me.SelFilLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'findfileBTN
        '
        Me.findfileBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.findfileBTN.BackColor = System.Drawing.Color.Yellow
        Me.findfileBTN.ForeColor = System.Drawing.Color.Black
        Me.findfileBTN.Location = New System.Drawing.Point(6, 16)
        Me.findfileBTN.Name = "findfileBTN"
        Me.findfileBTN.Size = New System.Drawing.Size(66, 26)
        Me.findfileBTN.TabIndex = 6
        Me.findfileBTN.TabStop = False
        Me.findfileBTN.Text = "Select File"
        Me.findfileBTN.UseVisualStyleBackColor = False
        '
        'Do_it
        '
        Me.Do_it.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Do_it.BackColor = System.Drawing.Color.Cyan
        Me.Do_it.Enabled = False
        Me.Do_it.Location = New System.Drawing.Point(358, 16)
        Me.Do_it.Name = "Do_it"
        Me.Do_it.Size = New System.Drawing.Size(59, 26)
        Me.Do_it.TabIndex = 5
        Me.Do_it.TabStop = False
        Me.Do_it.Text = "Process"
        Me.Do_it.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.ProcessCurrentCB)
        Me.GroupBox2.Controls.Add(Me.modBTN)
        Me.GroupBox2.Controls.Add(Me.delBTN)
        Me.GroupBox2.Controls.Add(Me.StartUpAutoCB)
        Me.GroupBox2.Controls.Add(Me.addBTN)
        Me.GroupBox2.Controls.Add(Me.autostartBTN)
        Me.GroupBox2.Controls.Add(Me.InFolderCLV)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 149)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(481, 134)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Auto Watch Input Folders"
        '
        'ProcessCurrentCB
        '
        Me.ProcessCurrentCB.Location = New System.Drawing.Point(6, 101)
        Me.ProcessCurrentCB.Name = "ProcessCurrentCB"
        Me.ProcessCurrentCB.Size = New System.Drawing.Size(112, 32)
        Me.ProcessCurrentCB.TabIndex = 18
        Me.ProcessCurrentCB.Text = "Process Current Files on Start"
        Me.ToolTip1.SetToolTip(Me.ProcessCurrentCB, "On Start of Watch Folders process any current residing files")
        Me.ProcessCurrentCB.UseVisualStyleBackColor = True
        '
        'modBTN
        '
        Me.modBTN.BackColor = System.Drawing.Color.Yellow
        Me.modBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.modBTN.Location = New System.Drawing.Point(68, 38)
        Me.modBTN.Name = "modBTN"
        Me.modBTN.Size = New System.Drawing.Size(50, 20)
        Me.modBTN.TabIndex = 4
        Me.modBTN.TabStop = False
        Me.modBTN.Text = "Mod"
        Me.modBTN.UseVisualStyleBackColor = False
        '
        'delBTN
        '
        Me.delBTN.BackColor = System.Drawing.Color.OrangeRed
        Me.delBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.delBTN.ForeColor = System.Drawing.Color.White
        Me.delBTN.Location = New System.Drawing.Point(68, 61)
        Me.delBTN.Name = "delBTN"
        Me.delBTN.Size = New System.Drawing.Size(50, 20)
        Me.delBTN.TabIndex = 3
        Me.delBTN.TabStop = False
        Me.delBTN.Text = "Delete"
        Me.delBTN.UseVisualStyleBackColor = False
        '
        'StartUpAutoCB
        '
        Me.StartUpAutoCB.Location = New System.Drawing.Point(6, 73)
        Me.StartUpAutoCB.Name = "StartUpAutoCB"
        Me.StartUpAutoCB.Size = New System.Drawing.Size(91, 31)
        Me.StartUpAutoCB.TabIndex = 16
        Me.StartUpAutoCB.TabStop = False
        Me.StartUpAutoCB.Text = "Start in Watch Mode"
        Me.ToolTip1.SetToolTip(Me.StartUpAutoCB, "When Application is started it will immediately Start Watch Input Folders")
        Me.StartUpAutoCB.UseVisualStyleBackColor = True
        '
        'addBTN
        '
        Me.addBTN.BackColor = System.Drawing.Color.Lime
        Me.addBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.addBTN.Location = New System.Drawing.Point(68, 15)
        Me.addBTN.Name = "addBTN"
        Me.addBTN.Size = New System.Drawing.Size(50, 20)
        Me.addBTN.TabIndex = 2
        Me.addBTN.TabStop = False
        Me.addBTN.Text = "Add"
        Me.addBTN.UseVisualStyleBackColor = False
        '
        'autostartBTN
        '
        Me.autostartBTN.BackColor = System.Drawing.Color.Cyan
        Me.autostartBTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.autostartBTN.Location = New System.Drawing.Point(6, 15)
        Me.autostartBTN.Name = "autostartBTN"
        Me.autostartBTN.Size = New System.Drawing.Size(56, 43)
        Me.autostartBTN.TabIndex = 1
        Me.autostartBTN.Text = "Start Watch"
        Me.autostartBTN.UseVisualStyleBackColor = False
        '
        'InFolderCLV
        '
        Me.InFolderCLV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InFolderCLV.CheckBoxes = True
        Me.InFolderCLV.Location = New System.Drawing.Point(124, 15)
        Me.InFolderCLV.MultiSelect = False
        Me.InFolderCLV.Name = "InFolderCLV"
        Me.InFolderCLV.Size = New System.Drawing.Size(351, 113)
        Me.InFolderCLV.TabIndex = 0
        Me.InFolderCLV.TabStop = False
        Me.InFolderCLV.UseCompatibleStateImageBehavior = False
        Me.InFolderCLV.View = System.Windows.Forms.View.List
        '
        'DBGstartCB
        '
        Me.DBGstartCB.Location = New System.Drawing.Point(92, 288)
        Me.DBGstartCB.Name = "DBGstartCB"
        Me.DBGstartCB.Size = New System.Drawing.Size(91, 22)
        Me.DBGstartCB.TabIndex = 28
        Me.DBGstartCB.Text = "On Start Files"
        Me.ToolTip1.SetToolTip(Me.DBGstartCB, "Display current residing files to process on start of watch folders")
        Me.DBGstartCB.UseVisualStyleBackColor = True
        '
        'DBGtaskCB
        '
        Me.DBGtaskCB.Location = New System.Drawing.Point(388, 288)
        Me.DBGtaskCB.Name = "DBGtaskCB"
        Me.DBGtaskCB.Size = New System.Drawing.Size(103, 22)
        Me.DBGtaskCB.TabIndex = 26
        Me.DBGtaskCB.Text = "Task Non-ERR"
        Me.ToolTip1.SetToolTip(Me.DBGtaskCB, "Display general non-error messages from the task threads")
        Me.DBGtaskCB.UseVisualStyleBackColor = True
        '
        'DBGfilesCB
        '
        Me.DBGfilesCB.Location = New System.Drawing.Point(189, 288)
        Me.DBGfilesCB.Name = "DBGfilesCB"
        Me.DBGfilesCB.Size = New System.Drawing.Size(79, 22)
        Me.DBGfilesCB.TabIndex = 24
        Me.DBGfilesCB.Text = "New Files"
        Me.ToolTip1.SetToolTip(Me.DBGfilesCB, "Display new files to process in watch folders  ")
        Me.DBGfilesCB.UseVisualStyleBackColor = True
        '
        'DBGwatchCB
        '
        Me.DBGwatchCB.Location = New System.Drawing.Point(274, 288)
        Me.DBGwatchCB.Name = "DBGwatchCB"
        Me.DBGwatchCB.Size = New System.Drawing.Size(113, 22)
        Me.DBGwatchCB.TabIndex = 25
        Me.DBGwatchCB.Text = "Watch Non-ERR"
        Me.ToolTip1.SetToolTip(Me.DBGwatchCB, "Display general non-error messages from the watch folders")
        Me.DBGwatchCB.UseVisualStyleBackColor = True
        '
        'FswQueTmr
        '
        Me.FswQueTmr.Interval = 454
        '
        'ActivityTmr
        '
        Me.ActivityTmr.Interval = 540
        '
        'OpenFileDLG
        '
        Me.OpenFileDLG.Title = "Select a file to manually copy/reformat"
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ActColHdr1})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.LabelWrap = False
        Me.ListView1.Location = New System.Drawing.Point(6, 308)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowGroups = False
        Me.ListView1.Size = New System.Drawing.Size(478, 125)
        Me.ListView1.TabIndex = 17
        Me.ListView1.TabStop = False
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ActColHdr1
        '
        Me.ActColHdr1.Text = "Message"
        Me.ActColHdr1.Width = 1000
        '
        'ClrBTN
        '
        Me.ClrBTN.Location = New System.Drawing.Point(433, 4)
        Me.ClrBTN.Name = "ClrBTN"
        Me.ClrBTN.Size = New System.Drawing.Size(52, 43)
        Me.ClrBTN.TabIndex = 18
        Me.ClrBTN.TabStop = False
        Me.ClrBTN.Text = "Clear Screen"
        Me.ClrBTN.UseVisualStyleBackColor = True
        '
        'InitTimer
        '
        Me.InitTimer.Enabled = True
        Me.InitTimer.Interval = 200
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 292)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Display Enables:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(490, 436)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.DBGstartCB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DBGtaskCB)
        Me.Controls.Add(Me.DBGfilesCB)
        Me.Controls.Add(Me.DBGwatchCB)
        Me.Controls.Add(Me.ClrBTN)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusGB)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(498, 470)
        Me.Name = "Form1"
        Me.Text = "File Copy and Reformat V1.3"
        Me.StatusGB.ResumeLayout(False)
        Me.StatusGB.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusGB As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents OdirLBL As System.Windows.Forms.Label
    Friend WithEvents selfileLBL As System.Windows.Forms.Label
    Friend WithEvents newfilsizeLBL As System.Windows.Forms.Label
    Friend WithEvents curfilsizeLBL As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents findfileBTN As System.Windows.Forms.Button
    Friend WithEvents Do_it As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents InFolderCLV As System.Windows.Forms.ListView
    Friend WithEvents autostartBTN As System.Windows.Forms.Button
    Friend WithEvents addBTN As System.Windows.Forms.Button
    Friend WithEvents delBTN As System.Windows.Forms.Button
    Friend WithEvents RB0 As System.Windows.Forms.RadioButton
    Friend WithEvents RB9 As System.Windows.Forms.RadioButton
    Friend WithEvents RB8 As System.Windows.Forms.RadioButton
    Friend WithEvents RB7 As System.Windows.Forms.RadioButton
    Friend WithEvents RB6 As System.Windows.Forms.RadioButton
    Friend WithEvents RB5 As System.Windows.Forms.RadioButton
    Friend WithEvents RB4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StartUpAutoCB As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents modBTN As System.Windows.Forms.Button
    Friend WithEvents FswQueTmr As System.Windows.Forms.Timer
    Friend WithEvents ActivityTmr As System.Windows.Forms.Timer
    Friend WithEvents selectformatBTN As System.Windows.Forms.Button
    Friend WithEvents SelFilLBL As System.Windows.Forms.Label
    Friend WithEvents OpenFileDLG As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents TskQueLBL As System.Windows.Forms.Label
    Friend WithEvents ActColHdr1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TskErrLBL As System.Windows.Forms.Label
    Friend WithEvents TskOkLBL As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ClrBTN As System.Windows.Forms.Button
    Friend WithEvents TskReqLBL As System.Windows.Forms.Label
    Friend WithEvents InitTimer As System.Windows.Forms.Timer
    Friend WithEvents ProcessCurrentCB As System.Windows.Forms.CheckBox
    Friend WithEvents DBGstartCB As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DBGtaskCB As System.Windows.Forms.CheckBox
    Friend WithEvents DBGfilesCB As System.Windows.Forms.CheckBox
    Friend WithEvents DBGwatchCB As System.Windows.Forms.CheckBox

End Class
