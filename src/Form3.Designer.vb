<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.ItmLstCB = New System.Windows.Forms.ComboBox
        Me.SubmitBTN = New System.Windows.Forms.Button
        Me.DescLBL = New System.Windows.Forms.Label
        Me.BrowseBTN = New System.Windows.Forms.Button
        Me.FolderBrowserDLG = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'ItmLstCB
        '
        Me.ItmLstCB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItmLstCB.FormattingEnabled = True
        Me.ItmLstCB.Location = New System.Drawing.Point(12, 12)
        Me.ItmLstCB.Name = "ItmLstCB"
        Me.ItmLstCB.Size = New System.Drawing.Size(309, 21)
        Me.ItmLstCB.TabIndex = 3
        '
        'SubmitBTN
        '
        Me.SubmitBTN.Location = New System.Drawing.Point(326, 39)
        Me.SubmitBTN.Name = "SubmitBTN"
        Me.SubmitBTN.Size = New System.Drawing.Size(61, 37)
        Me.SubmitBTN.TabIndex = 4
        Me.SubmitBTN.Text = "Submit"
        Me.SubmitBTN.UseVisualStyleBackColor = True
        '
        'DescLBL
        '
        Me.DescLBL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DescLBL.Location = New System.Drawing.Point(12, 41)
        Me.DescLBL.Name = "DescLBL"
        Me.DescLBL.Size = New System.Drawing.Size(308, 37)
        Me.DescLBL.TabIndex = 5
        '
        'BrowseBTN
        '
        Me.BrowseBTN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseBTN.Enabled = False
        Me.BrowseBTN.Location = New System.Drawing.Point(327, 12)
        Me.BrowseBTN.Name = "BrowseBTN"
        Me.BrowseBTN.Size = New System.Drawing.Size(61, 21)
        Me.BrowseBTN.TabIndex = 6
        Me.BrowseBTN.Text = "Browse"
        Me.BrowseBTN.UseVisualStyleBackColor = True
        Me.BrowseBTN.Visible = False
        '
        'FolderBrowserDLG
        '
        Me.FolderBrowserDLG.SelectedPath = "C:\Documents and Settings\Administrator.OFFICEDOM.000\Desktop"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 86)
        Me.Controls.Add(Me.BrowseBTN)
        Me.Controls.Add(Me.DescLBL)
        Me.Controls.Add(Me.SubmitBTN)
        Me.Controls.Add(Me.ItmLstCB)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 120)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 120)
        Me.Name = "Form3"
        Me.Text = "Selection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItmLstCB As System.Windows.Forms.ComboBox
    Friend WithEvents SubmitBTN As System.Windows.Forms.Button
    Friend WithEvents DescLBL As System.Windows.Forms.Label
    Friend WithEvents BrowseBTN As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDLG As System.Windows.Forms.FolderBrowserDialog
End Class
