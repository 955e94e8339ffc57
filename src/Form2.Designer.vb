<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.components = New System.ComponentModel.Container()
        Me.IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyFromIncludeNoSpecFoundOutputFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyFromExcludeNoSpecFoundOutputFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSCopyAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSCopyALLIncludeOutFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSCopyALLExcludeOutFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecOutFolderCBox = New System.Windows.Forms.ComboBox()
        Me.infolderLBL = New System.Windows.Forms.Label()
        Me.FileSpecGroupBox = New System.Windows.Forms.GroupBox()
        Me.FSoutfolderBTN = New System.Windows.Forms.Button()
        Me.SaveSpecBTN = New System.Windows.Forms.Button()
        Me.OutFoldersLBL = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.AppendAllRB = New System.Windows.Forms.RadioButton()
        Me.AppendFrontRB = New System.Windows.Forms.RadioButton()
        Me.AppendBackRB = New System.Windows.Forms.RadioButton()
        Me.Date23CB = New System.Windows.Forms.CheckBox()
        Me.DateCB = New System.Windows.Forms.CheckBox()
        Me.AppendTB = New System.Windows.Forms.TextBox()
        Me.AppendCB = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.EnaReformatCB = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OutLfCB = New System.Windows.Forms.CheckBox()
        Me.OutCrCB = New System.Windows.Forms.CheckBox()
        Me.OutRcdSzTB = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.InLfCB = New System.Windows.Forms.CheckBox()
        Me.InCrCB = New System.Windows.Forms.CheckBox()
        Me.InRcdSzTB = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SpecNameLBL = New System.Windows.Forms.Label()
        Me.SpecNameCBox2 = New System.Windows.Forms.ComboBox()
        Me.infolderdescLBL = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.InFolderOutFolderCBox = New System.Windows.Forms.ComboBox()
        Me.NSFGroupBox = New System.Windows.Forms.GroupBox()
        Me.NFScopyCB = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.NFSappendAllRB = New System.Windows.Forms.RadioButton()
        Me.NFSappendBackRB = New System.Windows.Forms.RadioButton()
        Me.NFSappendFrontRB = New System.Windows.Forms.RadioButton()
        Me.NFSdate23CB = New System.Windows.Forms.CheckBox()
        Me.NFSdateCB = New System.Windows.Forms.CheckBox()
        Me.NFSappendTB = New System.Windows.Forms.TextBox()
        Me.NFSappendCB = New System.Windows.Forms.CheckBox()
        Me.IFoutfolderBTN = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.PAdeleteRB = New System.Windows.Forms.RadioButton()
        Me.PAofflineRB = New System.Windows.Forms.RadioButton()
        Me.PAarchiveRB = New System.Windows.Forms.RadioButton()
        Me.SaveFolderBTN = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMenuStripFS1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FSSaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSDeleteALLMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSCopyIncludeOutFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FSCopyExcludeOutFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutFolderBrowserDLG = New System.Windows.Forms.FolderBrowserDialog()
        Me.CMenuStripIF1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.IFSaveInputFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IFCopyToInputFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToIncludeNoSpecFoundOutputFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToExcludeNoSpecFoundOutputFoldersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSpecGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.NSFGroupBox.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.CMenuStripFS1.SuspendLayout()
        Me.CMenuStripIF1.SuspendLayout()
        Me.SuspendLayout()
        '
        'IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem
        '
        Me.IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyFromIncludeNoSpecFoundOutputFoldersMenuItem, Me.CopyFromExcludeNoSpecFoundOutputFoldersMenuItem})
        Me.IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem.Name = "IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem"
        Me.IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem.Size = New System.Drawing.Size(373, 22)
        Me.IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem.Text = "Copy another Input Folder's Parameters to this Input Folder"
        '
        'CopyFromIncludeNoSpecFoundOutputFoldersMenuItem
        '
        Me.CopyFromIncludeNoSpecFoundOutputFoldersMenuItem.Name = "CopyFromIncludeNoSpecFoundOutputFoldersMenuItem"
        Me.CopyFromIncludeNoSpecFoundOutputFoldersMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.CopyFromIncludeNoSpecFoundOutputFoldersMenuItem.Text = "Include No Spec Found Output Folders"
        '
        'CopyFromExcludeNoSpecFoundOutputFoldersMenuItem
        '
        Me.CopyFromExcludeNoSpecFoundOutputFoldersMenuItem.Name = "CopyFromExcludeNoSpecFoundOutputFoldersMenuItem"
        Me.CopyFromExcludeNoSpecFoundOutputFoldersMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.CopyFromExcludeNoSpecFoundOutputFoldersMenuItem.Text = "Exclude No Spec Found Output Folders"
        '
        'FSCopyAllMenuItem
        '
        Me.FSCopyAllMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FSCopyALLIncludeOutFoldersMenuItem, Me.FSCopyALLExcludeOutFoldersMenuItem})
        Me.FSCopyAllMenuItem.Name = "FSCopyAllMenuItem"
        Me.FSCopyAllMenuItem.Size = New System.Drawing.Size(350, 22)
        Me.FSCopyAllMenuItem.Tag = ""
        Me.FSCopyAllMenuItem.Text = "Copy ALL File Specs to another Input Folder"
        '
        'FSCopyALLIncludeOutFoldersMenuItem
        '
        Me.FSCopyALLIncludeOutFoldersMenuItem.Name = "FSCopyALLIncludeOutFoldersMenuItem"
        Me.FSCopyALLIncludeOutFoldersMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.FSCopyALLIncludeOutFoldersMenuItem.Tag = "6"
        Me.FSCopyALLIncludeOutFoldersMenuItem.Text = "Include ALL Out Folders"
        '
        'FSCopyALLExcludeOutFoldersMenuItem
        '
        Me.FSCopyALLExcludeOutFoldersMenuItem.Name = "FSCopyALLExcludeOutFoldersMenuItem"
        Me.FSCopyALLExcludeOutFoldersMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.FSCopyALLExcludeOutFoldersMenuItem.Tag = "7"
        Me.FSCopyALLExcludeOutFoldersMenuItem.Text = "Exclude ALL Out Folders"
        '
        'SpecOutFolderCBox
        '
        Me.SpecOutFolderCBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpecOutFolderCBox.FormattingEnabled = True
        Me.SpecOutFolderCBox.Location = New System.Drawing.Point(72, 39)
        Me.SpecOutFolderCBox.Name = "SpecOutFolderCBox"
        Me.SpecOutFolderCBox.Size = New System.Drawing.Size(311, 21)
        Me.SpecOutFolderCBox.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.SpecOutFolderCBox, "<DELETE>= delete output folder displayed   <INSERT> = new output folder")
        '
        'infolderLBL
        '
        Me.infolderLBL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.infolderLBL.BackColor = System.Drawing.Color.WhiteSmoke
        Me.infolderLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.infolderLBL.Location = New System.Drawing.Point(76, 9)
        Me.infolderLBL.Name = "infolderLBL"
        Me.infolderLBL.Size = New System.Drawing.Size(311, 21)
        Me.infolderLBL.TabIndex = 15
        Me.infolderLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FileSpecGroupBox
        '
        Me.FileSpecGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileSpecGroupBox.BackColor = System.Drawing.Color.NavajoWhite
        Me.FileSpecGroupBox.Controls.Add(Me.FSoutfolderBTN)
        Me.FileSpecGroupBox.Controls.Add(Me.SaveSpecBTN)
        Me.FileSpecGroupBox.Controls.Add(Me.OutFoldersLBL)
        Me.FileSpecGroupBox.Controls.Add(Me.SpecOutFolderCBox)
        Me.FileSpecGroupBox.Controls.Add(Me.GroupBox5)
        Me.FileSpecGroupBox.Controls.Add(Me.GroupBox2)
        Me.FileSpecGroupBox.Controls.Add(Me.SpecNameLBL)
        Me.FileSpecGroupBox.Controls.Add(Me.SpecNameCBox2)
        Me.FileSpecGroupBox.Location = New System.Drawing.Point(4, 180)
        Me.FileSpecGroupBox.Name = "FileSpecGroupBox"
        Me.FileSpecGroupBox.Size = New System.Drawing.Size(438, 256)
        Me.FileSpecGroupBox.TabIndex = 2
        Me.FileSpecGroupBox.TabStop = False
        Me.FileSpecGroupBox.Text = "File Spec Parameters"
        '
        'FSoutfolderBTN
        '
        Me.FSoutfolderBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FSoutfolderBTN.Location = New System.Drawing.Point(382, 39)
        Me.FSoutfolderBTN.Name = "FSoutfolderBTN"
        Me.FSoutfolderBTN.Size = New System.Drawing.Size(51, 21)
        Me.FSoutfolderBTN.TabIndex = 16
        Me.FSoutfolderBTN.Text = "Browse"
        Me.FSoutfolderBTN.UseVisualStyleBackColor = True
        '
        'SaveSpecBTN
        '
        Me.SaveSpecBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveSpecBTN.BackColor = System.Drawing.Color.Lime
        Me.SaveSpecBTN.Location = New System.Drawing.Point(382, 14)
        Me.SaveSpecBTN.Name = "SaveSpecBTN"
        Me.SaveSpecBTN.Size = New System.Drawing.Size(51, 21)
        Me.SaveSpecBTN.TabIndex = 15
        Me.SaveSpecBTN.Text = "Menu"
        Me.ToolTip1.SetToolTip(Me.SaveSpecBTN, "Save Input Folder Parameters")
        Me.SaveSpecBTN.UseVisualStyleBackColor = False
        '
        'OutFoldersLBL
        '
        Me.OutFoldersLBL.BackColor = System.Drawing.Color.NavajoWhite
        Me.OutFoldersLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OutFoldersLBL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OutFoldersLBL.Location = New System.Drawing.Point(6, 38)
        Me.OutFoldersLBL.Name = "OutFoldersLBL"
        Me.OutFoldersLBL.Size = New System.Drawing.Size(66, 22)
        Me.OutFoldersLBL.TabIndex = 7
        Me.OutFoldersLBL.Text = "Out Folders"
        Me.OutFoldersLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.OutFoldersLBL, "Double-Click for menu")
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.AppendAllRB)
        Me.GroupBox5.Controls.Add(Me.AppendFrontRB)
        Me.GroupBox5.Controls.Add(Me.AppendBackRB)
        Me.GroupBox5.Controls.Add(Me.Date23CB)
        Me.GroupBox5.Controls.Add(Me.DateCB)
        Me.GroupBox5.Controls.Add(Me.AppendTB)
        Me.GroupBox5.Controls.Add(Me.AppendCB)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 66)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(427, 62)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Rename File Options"
        '
        'AppendAllRB
        '
        Me.AppendAllRB.Location = New System.Drawing.Point(382, 19)
        Me.AppendAllRB.Name = "AppendAllRB"
        Me.AppendAllRB.Size = New System.Drawing.Size(40, 18)
        Me.AppendAllRB.TabIndex = 6
        Me.AppendAllRB.Text = "All"
        Me.ToolTip1.SetToolTip(Me.AppendAllRB, "Append as first node of file name ")
        Me.AppendAllRB.UseVisualStyleBackColor = True
        '
        'AppendFrontRB
        '
        Me.AppendFrontRB.Location = New System.Drawing.Point(271, 19)
        Me.AppendFrontRB.Name = "AppendFrontRB"
        Me.AppendFrontRB.Size = New System.Drawing.Size(50, 18)
        Me.AppendFrontRB.TabIndex = 5
        Me.AppendFrontRB.Text = "Front"
        Me.ToolTip1.SetToolTip(Me.AppendFrontRB, "Append as first node of file name ")
        Me.AppendFrontRB.UseVisualStyleBackColor = True
        '
        'AppendBackRB
        '
        Me.AppendBackRB.Checked = True
        Me.AppendBackRB.Location = New System.Drawing.Point(326, 19)
        Me.AppendBackRB.Name = "AppendBackRB"
        Me.AppendBackRB.Size = New System.Drawing.Size(50, 18)
        Me.AppendBackRB.TabIndex = 4
        Me.AppendBackRB.TabStop = True
        Me.AppendBackRB.Text = "Back"
        Me.ToolTip1.SetToolTip(Me.AppendBackRB, "Append as last node before extension")
        Me.AppendBackRB.UseVisualStyleBackColor = True
        '
        'Date23CB
        '
        Me.Date23CB.AutoSize = True
        Me.Date23CB.Location = New System.Drawing.Point(181, 42)
        Me.Date23CB.Name = "Date23CB"
        Me.Date23CB.Size = New System.Drawing.Size(178, 17)
        Me.Date23CB.TabIndex = 3
        Me.Date23CB.Text = "Modify Name - Byte 2+3 w/Date"
        Me.ToolTip1.SetToolTip(Me.Date23CB, "modify bytes 2 and 3 of file name")
        Me.Date23CB.UseVisualStyleBackColor = True
        '
        'DateCB
        '
        Me.DateCB.AutoSize = True
        Me.DateCB.Location = New System.Drawing.Point(9, 42)
        Me.DateCB.Name = "DateCB"
        Me.DateCB.Size = New System.Drawing.Size(148, 17)
        Me.DateCB.TabIndex = 2
        Me.DateCB.Text = "Append Date-Time Stamp"
        Me.ToolTip1.SetToolTip(Me.DateCB, "Append date-time stamp to end of file name")
        Me.DateCB.UseVisualStyleBackColor = True
        '
        'AppendTB
        '
        Me.AppendTB.Location = New System.Drawing.Point(69, 17)
        Me.AppendTB.MaxLength = 32
        Me.AppendTB.Name = "AppendTB"
        Me.AppendTB.Size = New System.Drawing.Size(200, 20)
        Me.AppendTB.TabIndex = 1
        '
        'AppendCB
        '
        Me.AppendCB.Location = New System.Drawing.Point(9, 20)
        Me.AppendCB.Name = "AppendCB"
        Me.AppendCB.Size = New System.Drawing.Size(64, 17)
        Me.AppendCB.TabIndex = 0
        Me.AppendCB.Text = "Append"
        Me.ToolTip1.SetToolTip(Me.AppendCB, "Append text string to file name")
        Me.AppendCB.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.EnaReformatCB)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 131)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(427, 118)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Reformat"
        '
        'EnaReformatCB
        '
        Me.EnaReformatCB.AutoSize = True
        Me.EnaReformatCB.Location = New System.Drawing.Point(9, 17)
        Me.EnaReformatCB.Name = "EnaReformatCB"
        Me.EnaReformatCB.Size = New System.Drawing.Size(88, 17)
        Me.EnaReformatCB.TabIndex = 2
        Me.EnaReformatCB.Text = "Reformat File"
        Me.EnaReformatCB.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.OutLfCB)
        Me.GroupBox4.Controls.Add(Me.OutCrCB)
        Me.GroupBox4.Controls.Add(Me.OutRcdSzTB)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Location = New System.Drawing.Point(214, 33)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(208, 79)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Output"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Delimiters"
        '
        'OutLfCB
        '
        Me.OutLfCB.AutoSize = True
        Me.OutLfCB.Location = New System.Drawing.Point(63, 45)
        Me.OutLfCB.Name = "OutLfCB"
        Me.OutLfCB.Size = New System.Drawing.Size(29, 17)
        Me.OutLfCB.TabIndex = 8
        Me.OutLfCB.Text = "."
        Me.OutLfCB.UseVisualStyleBackColor = True
        Me.OutLfCB.Visible = False
        '
        'OutCrCB
        '
        Me.OutCrCB.AutoSize = True
        Me.OutCrCB.Location = New System.Drawing.Point(63, 31)
        Me.OutCrCB.Name = "OutCrCB"
        Me.OutCrCB.Size = New System.Drawing.Size(56, 17)
        Me.OutCrCB.TabIndex = 7
        Me.OutCrCB.Text = "CR-LF"
        Me.OutCrCB.UseVisualStyleBackColor = True
        '
        'OutRcdSzTB
        '
        Me.OutRcdSzTB.Location = New System.Drawing.Point(9, 28)
        Me.OutRcdSzTB.MaxLength = 4
        Me.OutRcdSzTB.Name = "OutRcdSzTB"
        Me.OutRcdSzTB.Size = New System.Drawing.Size(39, 20)
        Me.OutRcdSzTB.TabIndex = 6
        Me.OutRcdSzTB.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Rcd Sz"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.InLfCB)
        Me.GroupBox3.Controls.Add(Me.InCrCB)
        Me.GroupBox3.Controls.Add(Me.InRcdSzTB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 33)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(208, 79)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Input"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(54, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Delimiters"
        '
        'InLfCB
        '
        Me.InLfCB.AutoSize = True
        Me.InLfCB.Location = New System.Drawing.Point(63, 45)
        Me.InLfCB.Name = "InLfCB"
        Me.InLfCB.Size = New System.Drawing.Size(29, 17)
        Me.InLfCB.TabIndex = 3
        Me.InLfCB.Text = "."
        Me.InLfCB.UseVisualStyleBackColor = True
        Me.InLfCB.Visible = False
        '
        'InCrCB
        '
        Me.InCrCB.AutoSize = True
        Me.InCrCB.Location = New System.Drawing.Point(63, 31)
        Me.InCrCB.Name = "InCrCB"
        Me.InCrCB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InCrCB.Size = New System.Drawing.Size(86, 17)
        Me.InCrCB.TabIndex = 2
        Me.InCrCB.Text = "CR or CR-LF"
        Me.InCrCB.UseVisualStyleBackColor = True
        '
        'InRcdSzTB
        '
        Me.InRcdSzTB.Location = New System.Drawing.Point(9, 28)
        Me.InRcdSzTB.MaxLength = 4
        Me.InRcdSzTB.Name = "InRcdSzTB"
        Me.InRcdSzTB.Size = New System.Drawing.Size(39, 20)
        Me.InRcdSzTB.TabIndex = 1
        Me.InRcdSzTB.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Rcd Sz"
        '
        'SpecNameLBL
        '
        Me.SpecNameLBL.BackColor = System.Drawing.Color.NavajoWhite
        Me.SpecNameLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SpecNameLBL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SpecNameLBL.Location = New System.Drawing.Point(6, 14)
        Me.SpecNameLBL.Name = "SpecNameLBL"
        Me.SpecNameLBL.Size = New System.Drawing.Size(112, 22)
        Me.SpecNameLBL.TabIndex = 3
        Me.SpecNameLBL.Text = "Spec Name: File Filter"
        Me.SpecNameLBL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.SpecNameLBL, "Double-Click for menu")
        '
        'SpecNameCBox2
        '
        Me.SpecNameCBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpecNameCBox2.FormattingEnabled = True
        Me.SpecNameCBox2.Location = New System.Drawing.Point(124, 14)
        Me.SpecNameCBox2.Name = "SpecNameCBox2"
        Me.SpecNameCBox2.Size = New System.Drawing.Size(259, 21)
        Me.SpecNameCBox2.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.SpecNameCBox2, "<exact-filename>  *.*  *.<extension>  <filename>*    <DELETE>= delete file spec na" & _
                "me displayed")
        '
        'infolderdescLBL
        '
        Me.infolderdescLBL.AutoSize = True
        Me.infolderdescLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.infolderdescLBL.Location = New System.Drawing.Point(1, 13)
        Me.infolderdescLBL.Name = "infolderdescLBL"
        Me.infolderdescLBL.Size = New System.Drawing.Size(75, 13)
        Me.infolderdescLBL.TabIndex = 4
        Me.infolderdescLBL.Text = "Input Folder"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(73, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Out Folders"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InFolderOutFolderCBox
        '
        Me.InFolderOutFolderCBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InFolderOutFolderCBox.FormattingEnabled = True
        Me.InFolderOutFolderCBox.Location = New System.Drawing.Point(135, 17)
        Me.InFolderOutFolderCBox.Name = "InFolderOutFolderCBox"
        Me.InFolderOutFolderCBox.Size = New System.Drawing.Size(248, 21)
        Me.InFolderOutFolderCBox.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.InFolderOutFolderCBox, "<DELETE>= delete output folder displayed")
        '
        'NSFGroupBox
        '
        Me.NSFGroupBox.Controls.Add(Me.NFScopyCB)
        Me.NSFGroupBox.Controls.Add(Me.GroupBox7)
        Me.NSFGroupBox.Controls.Add(Me.InFolderOutFolderCBox)
        Me.NSFGroupBox.Controls.Add(Me.Label4)
        Me.NSFGroupBox.Controls.Add(Me.IFoutfolderBTN)
        Me.NSFGroupBox.Location = New System.Drawing.Point(4, 72)
        Me.NSFGroupBox.Name = "NSFGroupBox"
        Me.NSFGroupBox.Size = New System.Drawing.Size(438, 102)
        Me.NSFGroupBox.TabIndex = 12
        Me.NSFGroupBox.TabStop = False
        Me.NSFGroupBox.Text = "No File Spec Found Action"
        '
        'NFScopyCB
        '
        Me.NFScopyCB.AutoSize = True
        Me.NFScopyCB.Location = New System.Drawing.Point(15, 19)
        Me.NFScopyCB.Name = "NFScopyCB"
        Me.NFScopyCB.Size = New System.Drawing.Size(50, 17)
        Me.NFScopyCB.TabIndex = 7
        Me.NFScopyCB.Text = "Copy"
        Me.NFScopyCB.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.NFSappendAllRB)
        Me.GroupBox7.Controls.Add(Me.NFSappendBackRB)
        Me.GroupBox7.Controls.Add(Me.NFSappendFrontRB)
        Me.GroupBox7.Controls.Add(Me.NFSdate23CB)
        Me.GroupBox7.Controls.Add(Me.NFSdateCB)
        Me.GroupBox7.Controls.Add(Me.NFSappendTB)
        Me.GroupBox7.Controls.Add(Me.NFSappendCB)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 38)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(427, 59)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Rename File Options"
        '
        'NFSappendAllRB
        '
        Me.NFSappendAllRB.Location = New System.Drawing.Point(382, 18)
        Me.NFSappendAllRB.Name = "NFSappendAllRB"
        Me.NFSappendAllRB.Size = New System.Drawing.Size(40, 18)
        Me.NFSappendAllRB.TabIndex = 8
        Me.NFSappendAllRB.Text = "All"
        Me.ToolTip1.SetToolTip(Me.NFSappendAllRB, "Append as first node of file name ")
        Me.NFSappendAllRB.UseVisualStyleBackColor = True
        '
        'NFSappendBackRB
        '
        Me.NFSappendBackRB.Checked = True
        Me.NFSappendBackRB.Location = New System.Drawing.Point(326, 18)
        Me.NFSappendBackRB.Name = "NFSappendBackRB"
        Me.NFSappendBackRB.Size = New System.Drawing.Size(51, 18)
        Me.NFSappendBackRB.TabIndex = 7
        Me.NFSappendBackRB.TabStop = True
        Me.NFSappendBackRB.Text = "Back"
        Me.ToolTip1.SetToolTip(Me.NFSappendBackRB, "Append as last node before extension")
        Me.NFSappendBackRB.UseVisualStyleBackColor = True
        '
        'NFSappendFrontRB
        '
        Me.NFSappendFrontRB.Location = New System.Drawing.Point(271, 18)
        Me.NFSappendFrontRB.Name = "NFSappendFrontRB"
        Me.NFSappendFrontRB.Size = New System.Drawing.Size(50, 18)
        Me.NFSappendFrontRB.TabIndex = 6
        Me.NFSappendFrontRB.Text = "Front"
        Me.ToolTip1.SetToolTip(Me.NFSappendFrontRB, "Append as first node of file name ")
        Me.NFSappendFrontRB.UseVisualStyleBackColor = True
        '
        'NFSdate23CB
        '
        Me.NFSdate23CB.AutoSize = True
        Me.NFSdate23CB.Location = New System.Drawing.Point(181, 41)
        Me.NFSdate23CB.Name = "NFSdate23CB"
        Me.NFSdate23CB.Size = New System.Drawing.Size(178, 17)
        Me.NFSdate23CB.TabIndex = 3
        Me.NFSdate23CB.Text = "Modify Name - Byte 2+3 w/Date"
        Me.NFSdate23CB.UseVisualStyleBackColor = True
        '
        'NFSdateCB
        '
        Me.NFSdateCB.AutoSize = True
        Me.NFSdateCB.Location = New System.Drawing.Point(9, 41)
        Me.NFSdateCB.Name = "NFSdateCB"
        Me.NFSdateCB.Size = New System.Drawing.Size(148, 17)
        Me.NFSdateCB.TabIndex = 2
        Me.NFSdateCB.Text = "Append Date-Time Stamp"
        Me.NFSdateCB.UseVisualStyleBackColor = True
        '
        'NFSappendTB
        '
        Me.NFSappendTB.Location = New System.Drawing.Point(69, 15)
        Me.NFSappendTB.MaxLength = 32
        Me.NFSappendTB.Name = "NFSappendTB"
        Me.NFSappendTB.Size = New System.Drawing.Size(200, 20)
        Me.NFSappendTB.TabIndex = 1
        '
        'NFSappendCB
        '
        Me.NFSappendCB.Location = New System.Drawing.Point(9, 19)
        Me.NFSappendCB.Name = "NFSappendCB"
        Me.NFSappendCB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NFSappendCB.Size = New System.Drawing.Size(64, 17)
        Me.NFSappendCB.TabIndex = 0
        Me.NFSappendCB.Text = "Append"
        Me.NFSappendCB.UseVisualStyleBackColor = True
        '
        'IFoutfolderBTN
        '
        Me.IFoutfolderBTN.Location = New System.Drawing.Point(382, 16)
        Me.IFoutfolderBTN.Name = "IFoutfolderBTN"
        Me.IFoutfolderBTN.Size = New System.Drawing.Size(51, 22)
        Me.IFoutfolderBTN.TabIndex = 17
        Me.IFoutfolderBTN.Text = "Browse"
        Me.IFoutfolderBTN.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.PAdeleteRB)
        Me.GroupBox8.Controls.Add(Me.PAofflineRB)
        Me.GroupBox8.Controls.Add(Me.PAarchiveRB)
        Me.GroupBox8.Location = New System.Drawing.Point(4, 33)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(438, 35)
        Me.GroupBox8.TabIndex = 13
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "File Processed Action"
        '
        'PAdeleteRB
        '
        Me.PAdeleteRB.AutoSize = True
        Me.PAdeleteRB.Checked = True
        Me.PAdeleteRB.Location = New System.Drawing.Point(15, 14)
        Me.PAdeleteRB.Name = "PAdeleteRB"
        Me.PAdeleteRB.Size = New System.Drawing.Size(75, 17)
        Me.PAdeleteRB.TabIndex = 5
        Me.PAdeleteRB.TabStop = True
        Me.PAdeleteRB.Text = "Delete File"
        Me.PAdeleteRB.UseVisualStyleBackColor = True
        '
        'PAofflineRB
        '
        Me.PAofflineRB.AutoSize = True
        Me.PAofflineRB.Location = New System.Drawing.Point(287, 14)
        Me.PAofflineRB.Name = "PAofflineRB"
        Me.PAofflineRB.Size = New System.Drawing.Size(96, 17)
        Me.PAofflineRB.TabIndex = 4
        Me.PAofflineRB.Text = "Set Offline Attr."
        Me.PAofflineRB.UseVisualStyleBackColor = True
        '
        'PAarchiveRB
        '
        Me.PAarchiveRB.AutoSize = True
        Me.PAarchiveRB.Location = New System.Drawing.Point(135, 14)
        Me.PAarchiveRB.Name = "PAarchiveRB"
        Me.PAarchiveRB.Size = New System.Drawing.Size(114, 17)
        Me.PAarchiveRB.TabIndex = 3
        Me.PAarchiveRB.Text = "Reset Archive Attr."
        Me.PAarchiveRB.UseVisualStyleBackColor = True
        '
        'SaveFolderBTN
        '
        Me.SaveFolderBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveFolderBTN.BackColor = System.Drawing.Color.Lime
        Me.SaveFolderBTN.Location = New System.Drawing.Point(386, 9)
        Me.SaveFolderBTN.Name = "SaveFolderBTN"
        Me.SaveFolderBTN.Size = New System.Drawing.Size(51, 21)
        Me.SaveFolderBTN.TabIndex = 14
        Me.SaveFolderBTN.Text = "Menu"
        Me.ToolTip1.SetToolTip(Me.SaveFolderBTN, "Save Input Folder Parameters")
        Me.SaveFolderBTN.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 200
        '
        'CMenuStripFS1
        '
        Me.CMenuStripFS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FSSaveMenuItem, Me.FSDeleteMenuItem, Me.FSDeleteALLMenuItem, Me.FSCopyMenuItem, Me.FSCopyAllMenuItem})
        Me.CMenuStripFS1.Name = "ContextMenuStrip1"
        Me.CMenuStripFS1.Size = New System.Drawing.Size(351, 114)
        '
        'FSSaveMenuItem
        '
        Me.FSSaveMenuItem.Name = "FSSaveMenuItem"
        Me.FSSaveMenuItem.Size = New System.Drawing.Size(350, 22)
        Me.FSSaveMenuItem.Tag = "1"
        Me.FSSaveMenuItem.Text = "Save File Spec Parameters Displayed"
        '
        'FSDeleteMenuItem
        '
        Me.FSDeleteMenuItem.Name = "FSDeleteMenuItem"
        Me.FSDeleteMenuItem.Size = New System.Drawing.Size(350, 22)
        Me.FSDeleteMenuItem.Tag = "2"
        Me.FSDeleteMenuItem.Text = "Delete File Spec Name Displayed"
        '
        'FSDeleteALLMenuItem
        '
        Me.FSDeleteALLMenuItem.Name = "FSDeleteALLMenuItem"
        Me.FSDeleteALLMenuItem.Size = New System.Drawing.Size(350, 22)
        Me.FSDeleteALLMenuItem.Tag = "3"
        Me.FSDeleteALLMenuItem.Text = "Delete ALL File Specs for Input Folder Displayed"
        '
        'FSCopyMenuItem
        '
        Me.FSCopyMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FSCopyIncludeOutFoldersMenuItem, Me.FSCopyExcludeOutFoldersMenuItem})
        Me.FSCopyMenuItem.Name = "FSCopyMenuItem"
        Me.FSCopyMenuItem.Size = New System.Drawing.Size(350, 22)
        Me.FSCopyMenuItem.Tag = ""
        Me.FSCopyMenuItem.Text = "Copy File Spec Name Displayed to another Input Folder"
        '
        'FSCopyIncludeOutFoldersMenuItem
        '
        Me.FSCopyIncludeOutFoldersMenuItem.Name = "FSCopyIncludeOutFoldersMenuItem"
        Me.FSCopyIncludeOutFoldersMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.FSCopyIncludeOutFoldersMenuItem.Tag = "4"
        Me.FSCopyIncludeOutFoldersMenuItem.Text = "Include Out Folders in Current List"
        '
        'FSCopyExcludeOutFoldersMenuItem
        '
        Me.FSCopyExcludeOutFoldersMenuItem.Name = "FSCopyExcludeOutFoldersMenuItem"
        Me.FSCopyExcludeOutFoldersMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.FSCopyExcludeOutFoldersMenuItem.Tag = "5"
        Me.FSCopyExcludeOutFoldersMenuItem.Text = "Exclude Out Folders in Current List"
        '
        'CMenuStripIF1
        '
        Me.CMenuStripIF1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IFSaveInputFolderMenuItem, Me.IFCopyToInputFolderMenuItem, Me.IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem})
        Me.CMenuStripIF1.Name = "CMenuStripIF1"
        Me.CMenuStripIF1.Size = New System.Drawing.Size(374, 70)
        '
        'IFSaveInputFolderMenuItem
        '
        Me.IFSaveInputFolderMenuItem.Name = "IFSaveInputFolderMenuItem"
        Me.IFSaveInputFolderMenuItem.Size = New System.Drawing.Size(373, 22)
        Me.IFSaveInputFolderMenuItem.Tag = "101"
        Me.IFSaveInputFolderMenuItem.Text = "Save Changes for Input Folder Displayed"
        '
        'IFCopyToInputFolderMenuItem
        '
        Me.IFCopyToInputFolderMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToIncludeNoSpecFoundOutputFoldersMenuItem, Me.CopyToExcludeNoSpecFoundOutputFoldersMenuItem})
        Me.IFCopyToInputFolderMenuItem.Name = "IFCopyToInputFolderMenuItem"
        Me.IFCopyToInputFolderMenuItem.Size = New System.Drawing.Size(373, 22)
        Me.IFCopyToInputFolderMenuItem.Tag = "102"
        Me.IFCopyToInputFolderMenuItem.Text = "Copy this Input Folder's Parameters to another Input Folder"
        '
        'CopyToIncludeNoSpecFoundOutputFoldersMenuItem
        '
        Me.CopyToIncludeNoSpecFoundOutputFoldersMenuItem.Name = "CopyToIncludeNoSpecFoundOutputFoldersMenuItem"
        Me.CopyToIncludeNoSpecFoundOutputFoldersMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.CopyToIncludeNoSpecFoundOutputFoldersMenuItem.Text = "Include No Spec Found Output Folders"
        '
        'CopyToExcludeNoSpecFoundOutputFoldersMenuItem
        '
        Me.CopyToExcludeNoSpecFoundOutputFoldersMenuItem.Name = "CopyToExcludeNoSpecFoundOutputFoldersMenuItem"
        Me.CopyToExcludeNoSpecFoundOutputFoldersMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.CopyToExcludeNoSpecFoundOutputFoldersMenuItem.Text = "Exclude No Spec Found Output Folders"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 440)
        Me.Controls.Add(Me.infolderLBL)
        Me.Controls.Add(Me.NSFGroupBox)
        Me.Controls.Add(Me.SaveFolderBTN)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.FileSpecGroupBox)
        Me.Controls.Add(Me.infolderdescLBL)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(454, 474)
        Me.Name = "Form2"
        Me.Text = "Folders and File Specs"
        Me.FileSpecGroupBox.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.NSFGroupBox.ResumeLayout(False)
        Me.NSFGroupBox.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.CMenuStripFS1.ResumeLayout(False)
        Me.CMenuStripIF1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileSpecGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SpecNameCBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SpecNameLBL As System.Windows.Forms.Label
    Friend WithEvents infolderdescLBL As System.Windows.Forms.Label
    Friend WithEvents EnaReformatCB As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DateCB As System.Windows.Forms.CheckBox
    Friend WithEvents AppendTB As System.Windows.Forms.TextBox
    Friend WithEvents AppendCB As System.Windows.Forms.CheckBox
    Friend WithEvents Date23CB As System.Windows.Forms.CheckBox
    Friend WithEvents OutFoldersLBL As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents InFolderOutFolderCBox As System.Windows.Forms.ComboBox
    Friend WithEvents NSFGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents NFSdate23CB As System.Windows.Forms.CheckBox
    Friend WithEvents NFSdateCB As System.Windows.Forms.CheckBox
    Friend WithEvents NFSappendTB As System.Windows.Forms.TextBox
    Friend WithEvents NFSappendCB As System.Windows.Forms.CheckBox
    Friend WithEvents NFScopyCB As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents InLfCB As System.Windows.Forms.CheckBox
    Friend WithEvents InCrCB As System.Windows.Forms.CheckBox
    Friend WithEvents InRcdSzTB As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OutLfCB As System.Windows.Forms.CheckBox
    Friend WithEvents OutCrCB As System.Windows.Forms.CheckBox
    Friend WithEvents OutRcdSzTB As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PAdeleteRB As System.Windows.Forms.RadioButton
    Friend WithEvents PAofflineRB As System.Windows.Forms.RadioButton
    Friend WithEvents PAarchiveRB As System.Windows.Forms.RadioButton
    Friend WithEvents SaveFolderBTN As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SaveSpecBTN As System.Windows.Forms.Button
    Friend WithEvents infolderLBL As System.Windows.Forms.Label
    Friend WithEvents SpecOutFolderCBox As System.Windows.Forms.ComboBox
    Friend WithEvents CMenuStripFS1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FSDeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSoutfolderBTN As System.Windows.Forms.Button
    Friend WithEvents OutFolderBrowserDLG As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents IFoutfolderBTN As System.Windows.Forms.Button
    Friend WithEvents CMenuStripIF1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FSCopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSCopyIncludeOutFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSCopyALLIncludeOutFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSSaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IFSaveInputFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IFCopyToInputFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSCopyAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSDeleteALLMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSCopyExcludeOutFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FSCopyALLExcludeOutFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToExcludeNoSpecFoundOutputFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyFromIncludeNoSpecFoundOutputFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyFromExcludeNoSpecFoundOutputFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToIncludeNoSpecFoundOutputFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppendFrontRB As System.Windows.Forms.RadioButton
    Friend WithEvents AppendBackRB As System.Windows.Forms.RadioButton
    Friend WithEvents NFSappendBackRB As System.Windows.Forms.RadioButton
    Friend WithEvents NFSappendFrontRB As System.Windows.Forms.RadioButton
    Friend WithEvents AppendAllRB As System.Windows.Forms.RadioButton
    Friend WithEvents NFSappendAllRB As System.Windows.Forms.RadioButton

End Class
