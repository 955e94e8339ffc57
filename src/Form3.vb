''' <summary>
''' Folder picker whose mode is set through public fields before it loads; the chosen folder is
''' returned in uppercase in the shared Form3Response. Load fills the ItmLstCB combo from the
''' database: input folders for folderTyp 0 and 2, and output folders for dbfolder and dbowner for
''' folderTyp 1. Browse helps enter a new input path. Submit checks the text against the list, then
''' either sets Form3Response and closes or reports the problem and clears the box.
''' </summary>
Public Class Form3

    Public titletext As String = ""
    Public desctext As String = ""
    ''' <summary>
    ''' 0 enters a new input folder, 1 lists output folders for dbfolder and dbowner, and 2 chooses
    ''' an input folder other than dbowner; any other value closes the form on load.
    ''' </summary>
    Public folderTyp As Integer = 0
    Public func As Integer = 0
    ''' <summary>
    ''' Caller input for folderTyp 1; Load then reuses it as scratch while reading rows, so its
    ''' incoming value is lost once rows exist.
    ''' </summary>
    Public dbfolder As String = ""
    Public dbowner As String = ""

    Private folderDT As DataTable
    Private RW As DataRow

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared first, so closing the form without a successful Submit leaves an empty response.
        Form3Response = ""
        Me.Text = titletext
        DescLBL.Text = desctext
        If func = 0 Then
            BrowseBTN.Enabled = True
            BrowseBTN.Visible = True
        Else
            BrowseBTN.Enabled = False
            BrowseBTN.Visible = False
        End If
        If folderTyp = 0 Then
            FolderBrowserDLG.Description = "INPUT Folder Browser"
            folderDT = filcpyDB.GetAllTableEntries("IF_TBL")
        ElseIf folderTyp = 1 Then
            FolderBrowserDLG.Description = "OUTPUT Folder Browser"
            folderDT = filcpyDB.OutFolderFindAllByFolderOwner(dbfolder, dbowner)
        ElseIf folderTyp = 2 Then
            folderDT = filcpyDB.GetAllTableEntries("IF_TBL")
        Else
            Me.Close()
            Exit Sub
        End If
        If folderDT IsNot Nothing Then
            With folderDT
                Dim rwcnt As Integer = .Rows.Count
                If rwcnt > 0 Then
                    ' Rows are read from last to first and each is inserted at index 0, so the
                    ' list keeps table order: for rows A, B, C, C goes in first, then B before it,
                    ' then A, giving A, B, C.
                    Do While rwcnt > 0
                        rwcnt -= 1
                        RW = .Rows(rwcnt)
                        If folderTyp = 0 Then
                            dbfolder = RW("IF_folder")
                        ElseIf folderTyp = 2 Then
                            dbfolder = RW("IF_folder")
                            ' In mode 2, the folder equal to dbowner, ignoring case, is blanked so
                            ' it is not offered as a target for itself.
                            If StrComp(dbowner, dbfolder, CompareMethod.Text) = 0 Then
                                'itself
                                dbfolder = ""
                            End If
                        ElseIf folderTyp = 1 Then
                            dbfolder = RW("OF_outfolder")
                        End If
                        If dbfolder.Length > 0 Then
                            ItmLstCB.Items.Insert(0, dbfolder)
                            dbfolder = ""
                        End If
                    Loop
                End If
            End With
        End If

        If folderTyp = 0 Then
        ElseIf folderTyp = 1 Then
        ElseIf folderTyp = 2 Then
            ' With nothing to choose, Form3Response becomes Nothing instead of empty before the
            ' form closes.
            If ItmLstCB.Items.Count = 0 Then
                MsgBox("No other input folders defined to copy to")
                Form3Response = Nothing
                Me.Close()
            End If
        End If

    End Sub

    Private Sub BrowseBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseBTN.Click
        'open the folder browser
        FolderBrowserDLG.Description = Me.Text
        FolderBrowserDLG.SelectedPath = ""
        If FolderBrowserDLG.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If FolderBrowserDLG.SelectedPath.Length > 0 Then
                FolderBrowserDLG.SelectedPath = UCase(FolderBrowserDLG.SelectedPath)
                ' The path is uppercased first, so C:\Windows\Temp becomes C:\WINDOWS\TEMP and is
                ' refused like any path containing \WINDOWS or \PROGRAM FILES.
                If InStr(FolderBrowserDLG.SelectedPath, "\WINDOWS", CompareMethod.Text) > 0 Then
                    MsgBox("INPUT folder " & FolderBrowserDLG.SelectedPath & " can not be added for your own safety")
                    ItmLstCB.Text = ""
                Else
                    If InStr(FolderBrowserDLG.SelectedPath, "\PROGRAM FILES", CompareMethod.Text) > 0 Then
                        MsgBox("INPUT folder " & FolderBrowserDLG.SelectedPath & " can not be added for your own safety")
                        ItmLstCB.Text = ""
                    Else
                        If ItmLstCB.Items.Contains(FolderBrowserDLG.SelectedPath) Then
                            MsgBox("INPUT folder " & FolderBrowserDLG.SelectedPath & " is already a member of the INPUT folder list")
                            ItmLstCB.Text = ""
                        Else
                            ' Only fills the box; the path still has to pass Submit.
                            ItmLstCB.Text = FolderBrowserDLG.SelectedPath
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub SubmitBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitBTN.Click
        ItmLstCB.Text = Trim(ItmLstCB.Text)
        If ItmLstCB.Text.Length = 0 Then
            MsgBox("No entry to submit")
            ItmLstCB.Text = ""
        Else
            ' Uppercased before Items.Contains, which compares strings exactly, so a list entry
            ' matches only if it is stored in uppercase.
            ItmLstCB.Text = UCase(ItmLstCB.Text)
            If Me.folderTyp = 0 Then
                'inputfolder
                If ItmLstCB.Items.Contains(ItmLstCB.Text) Then
                    MsgBox("Entry " & ItmLstCB.Text & " is already a member of the list")
                    ItmLstCB.Text = ""
                Else
                    ' A new input folder must not already be listed and must exist on disk.
                    Dim fdirinfo As New IO.DirectoryInfo(ItmLstCB.Text)
                    If fdirinfo.Exists Then
                        Form3Response = UCase(ItmLstCB.Text)
                        Me.Close()
                    Else
                        MsgBox("INPUT folder does not exist")
                        ItmLstCB.Text = ""
                    End If
                End If
            ElseIf Me.folderTyp = 1 Then
                ' outputfolder
            ElseIf Me.folderTyp = 2 Then
                'targetfolder
                If ItmLstCB.Items.Contains(ItmLstCB.Text) Then
                    ' Mode 2 accepts only an entry that is already in the list.
                    Form3Response = UCase(ItmLstCB.Text)
                    Me.Close()
                Else
                    MsgBox("Entry " & ItmLstCB.Text & " MUST BE a member of the list")
                    ItmLstCB.Text = ""
                End If
            End If
        End If
    End Sub

End Class
