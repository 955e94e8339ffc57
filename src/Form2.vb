' Edits how one input location is processed: either a manual input file or an auto-watch input
' folder. It covers the location's fallback parameters and output folders, used when no file spec
' matches, and its named file specs, each with record sizes, append options, CR/LF flags and its
' own output folders. On load, buildinfolderitems fills IF_parm and the fallback controls, then
' buildlist fills the combo boxes from query results returned by filcpyDB. Choosing a spec name
' loads FS_spec and shows it through FSfillinform. Save, delete and copy actions come from context
' menus and write back through filcpyDB. Every handler shares FS_spec and IF_parm; copy actions
' point their folder field at another folder for a moment and then set it back to infolderID.
Option Strict Off
Option Explicit On
''' <summary>
''' Besides its own fields, the form uses shared names it does not declare: filcpyDB for every
''' database call, Form3Response for the folder picked in Form3, and the Manual* variables written
''' when a manual-mode form closes.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' 0 selects manual mode: a missing record is created, the fallback group is hidden, and the
    ''' records are handed back on close. Any other value is auto-watch mode, where the folder must
    ''' already be in the database. saveinputfolderparms also stores this value as IF_type.
    ''' </summary>
    Public folderTyp As Integer = 0
    ''' <summary>
    ''' Only shown in infolderLBL; infolderID, not this text, is the key for every lookup.
    ''' </summary>
    Public infoldertxt As String = ""
    ''' <summary>
    ''' Key written to IF_folder, FS_folder and OF_folder in every query and write, so the caller
    ''' must set it before the form loads.
    ''' </summary>
    Public infolderID As String = ""

    ''' <summary>
    ''' Spec record for the name currently shown; rebuilt on selection, refilled from the controls
    ''' on save, and pointed at the copy target for a moment in FScopybasic.
    ''' </summary>
    Dim FS_spec As DB_defines.FileSpecDef = Nothing
    ''' <summary>
    ''' Input-folder record behind the fallback controls; buildinfolderitems replaces it, and the
    ''' copy handlers change IF_folder and restore it to infolderID afterwards.
    ''' </summary>
    Dim IF_parm As DB_defines.InFolderDef = Nothing
    ''' <summary>
    ''' Output folders of the last spec loaded; used only to refill SpecOutFolderCBox.
    ''' </summary>
    Dim FS_outfolderDT As DataTable = New DataTable
    ''' <summary>
    ''' Scratch row shared by buildlist and the copy loops; it is left on the last row visited.
    ''' </summary>
    Dim RW As DataRow

    ''' <summary>
    ''' Selectors for buildlist; each picks both the source column and the combo box that receives
    ''' it.
    ''' </summary>
    Const buildINoutfolders As Integer = 0
    Const buildINfilespecs As Integer = 1
    Const buildFSoutfolders As Integer = 2

    ''' <summary>
    ''' Copies FS_spec into the spec controls. An FS_append outside 0 to 3 leaves the append check
    ''' box and radio buttons as they were. With FS_append below 3, a name23mod value other than
    ''' "230" or "231" also leaves Date23CB as it was.
    ''' </summary>
    Private Sub FSfillinform()

        ' CStr turns the stored sizes into text; updateFileSpecTBL parses them back with CInt.
        InRcdSzTB.Text = CStr(FS_spec.FS_inrec)
        OutRcdSzTB.Text = CStr(FS_spec.FS_outrec)

        If FS_spec.FS_append = 0 Then
            AppendCB.Checked = False
        ElseIf FS_spec.FS_append = 1 Then
            AppendCB.Checked = True
            AppendBackRB.Checked = True
            AppendFrontRB.Checked = False
            AppendAllRB.Checked = False
        ElseIf FS_spec.FS_append = 2 Then
            AppendCB.Checked = True
            AppendFrontRB.Checked = True
            AppendBackRB.Checked = False
            AppendAllRB.Checked = False
        ElseIf FS_spec.FS_append = 3 Then
            AppendCB.Checked = True
            AppendAllRB.Checked = True
            AppendFrontRB.Checked = False
            AppendBackRB.Checked = False
        End If

        AppendTB.Text = FS_spec.FS_appendtext

        If FS_spec.FS_appenddate = 0 Then
            DateCB.Checked = False
        Else
            DateCB.Checked = True
        End If

        ' Append mode 3 forces Date23CB off, the same rule the click handlers at the end of the
        ' class enforce.
        If FS_spec.FS_append < 3 Then
            If StrComp(FS_spec.FS_name23mod, "230", vbTextCompare) = 0 Then
                Date23CB.Checked = False
            ElseIf StrComp(FS_spec.FS_name23mod, "231", vbTextCompare) = 0 Then
                Date23CB.Checked = True
            End If
        Else
            Date23CB.Checked = False
        End If

        If FS_spec.FS_reformat = 0 Then
            EnaReformatCB.Checked = False
        Else
            EnaReformatCB.Checked = True
        End If

        If FS_spec.FS_incr = 0 Then
            InCrCB.Checked = False
        Else
            InCrCB.Checked = True
        End If
        If FS_spec.FS_inlf = 0 Then
            InLfCB.Checked = False
        Else
            InLfCB.Checked = True
        End If
        If FS_spec.FS_outcr = 0 Then
            OutCrCB.Checked = False
        Else
            OutCrCB.Checked = True
        End If
        If FS_spec.FS_outlf = 0 Then
            OutLfCB.Checked = False
        Else
            OutLfCB.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Walks the rows from last to first and inserts each at index 0, so the box ends up in table
    ''' order, ahead of anything already in it. Example: rows A, B, C insert C, then B, then A,
    ''' giving A, B, C. Nothing or an empty table returns without touching the box, and a typ
    ''' outside 0 to 2 adds nothing. The box is not cleared here; callers clear it first where
    ''' needed.
    ''' </summary>
    Private Sub buildlist(ByRef folderDT As DataTable, ByVal typ As Integer)

        If folderDT Is Nothing Then
            Exit Sub
        End If

        Dim ix As Integer = folderDT.Rows.Count
        If ix <= 0 Then
            Exit Sub
        End If

        Do While ix > 0
            ix -= 1
            ' Each row's column value is assigned to a String with late binding under Option
            ' Strict Off.
            RW = folderDT.Rows(ix)
            Dim s As String
            If typ = buildINoutfolders Then
                s = RW("OF_outfolder")
                InFolderOutFolderCBox.Items.Insert(0, s)
            ElseIf typ = buildINfilespecs Then
                s = RW("FS_spec")
                SpecNameCBox2.Items.Insert(0, s)
            ElseIf typ = buildFSoutfolders Then
                s = RW("OF_outfolder")
                SpecOutFolderCBox.Items.Insert(0, s)
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Loads the record for folder into IF_parm and shows its fallback settings. Returns 0 when the
    ''' record is found or, in manual mode, created with defaults. Returns -1 after a message in
    ''' auto-watch mode when it is not found. CopyFromInFolder passes another folder here, so
    ''' afterwards IF_parm holds that folder's values and the caller must restore IF_folder.
    ''' </summary>
    Private Function buildinfolderitems(ByVal [folder] As String) As Integer

        Dim num As Integer

        ' The lookup is handed a record whose only set field is IF_folder, so nothing from a
        ' previous record goes with it.
        IF_parm = Nothing
        IF_parm.IF_folder = [folder]
        num = filcpyDB.InFolderFind(IF_parm)
        ' The code treats 0 as not found and a negative result as an error, whose text comes from
        ' GetLastExceptionMsg.
        If num < 1 Then
            ' didn't find entry
            If folderTyp = 0 Then
                ' create an entry
                ' add a file to the database
                IF_parm.IF_type = 0 ' 0 = input file
                ' These defaults are also what the controls below show for a newly created entry.
                IF_parm.IF_processaction = 1 ' 0=delete 1=archive 2=offline
                IF_parm.IF_copy = 0 ' 0 = DO NOT copy to outfolders if no spec found, 1 = do
                IF_parm.IF_append = 0 ' 0=dont 1=back 2=front 3=all
                IF_parm.IF_appendtext = "" ' 1-32 chars
                IF_parm.IF_appenddate = 0 ' 0=dont 1=do
                ' "0" is neither "230" nor "231", so the check further down leaves NFSdate23CB
                ' unchanged for a new entry.
                IF_parm.IF_name23mod = "0"
                IF_parm.IF_xtrastr1 = ""
                IF_parm.IF_xtrastr2 = ""
                ' The add's result goes into num but is not tested; the function goes on to show
                ' the defaults and returns 0.
                num = filcpyDB.InFolderAdd(IF_parm)
            Else ' it's an autowatch folder typ - these must already be in DB
                If num < 0 Then
                    MsgBox("Input Folder NOT Found: " & filcpyDB.GetLastExceptionMsg(), 0, "ERROR")
                Else
                    MsgBox("Input Folder NOT Found", 0, "ERROR")
                End If
                Return -1
            End If
        End If

        ' Any process action other than 0 or 1 selects the offline button.
        Select Case IF_parm.IF_processaction
            Case 0
                PAdeleteRB.Checked = True
            Case 1
                PAarchiveRB.Checked = True
            Case Else
                PAofflineRB.Checked = True
        End Select

        If IF_parm.IF_copy = 0 Then
            NFScopyCB.Checked = False
        Else
            NFScopyCB.Checked = True
        End If

        ' As in FSfillinform, an append value outside 0 to 3 leaves these controls untouched.
        If IF_parm.IF_append = 0 Then
            NFSappendCB.Checked = False
        ElseIf IF_parm.IF_append = 1 Then
            NFSappendCB.Checked = True
            NFSappendBackRB.Checked = True
            NFSappendFrontRB.Checked = False
            NFSappendAllRB.Checked = False
        ElseIf IF_parm.IF_append = 2 Then
            NFSappendCB.Checked = True
            NFSappendFrontRB.Checked = True
            NFSappendBackRB.Checked = False
            NFSappendAllRB.Checked = False
        ElseIf IF_parm.IF_append = 3 Then
            NFSappendCB.Checked = True
            NFSappendAllRB.Checked = True
            NFSappendFrontRB.Checked = False
            NFSappendBackRB.Checked = False
        End If

        NFSappendTB.Text = IF_parm.IF_appendtext
        If IF_parm.IF_appenddate = 0 Then
            NFSdateCB.Checked = False
        Else
            NFSdateCB.Checked = True
        End If
        ' Same rule as for the spec: append mode 3 forces the date check box off.
        If IF_parm.IF_append < 3 Then
            If StrComp(IF_parm.IF_name23mod, "230", vbTextCompare) = 0 Then
                NFSdate23CB.Checked = False
            ElseIf StrComp(IF_parm.IF_name23mod, "231", vbTextCompare) = 0 Then
                NFSdate23CB.Checked = True
            End If
        Else
            NFSdate23CB.Checked = False
        End If

        Return 0

    End Function
    ''' <summary>
    ''' Runs only in manual mode and hands the current folder and spec records to the caller. The
    ''' array is sized to the item count and filled by index, so element i matches item i; an empty
    ''' list gives Nothing rather than an empty array. When Load closes the form after a failed
    ''' lookup, folderTyp is non-zero, so nothing is handed back.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If folderTyp = 0 Then
            ManualIFspec = IF_parm
            ManualFSpec = FS_spec
            If SpecOutFolderCBox.Items.Count > 0 Then
                Dim ix As Integer = SpecOutFolderCBox.Items.Count
                ReDim ManualFSpecOutFolders(ix - 1)
                Do While ix > 0
                    ix -= 1
                    ManualFSpecOutFolders(ix) = SpecOutFolderCBox.Items.Item(ix).ToString
                Loop
            Else
                ManualFSpecOutFolders = Nothing
            End If

        End If

    End Sub
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        infolderLBL.Text = infoldertxt
        ' Mode decides the labels and title; hiding NSFGroupBox keeps the fallback controls out of
        ' manual mode.
        If folderTyp = 0 Then
            ' display manual build form
            NSFGroupBox.Visible = False
            infolderdescLBL.Text = "Input File"
            Me.Text = "Folders and File Specs: MANUAL/FileSpecTest"
        Else
            infolderdescLBL.Text = "Input Folder"
            Me.Text = "Folders and File Specs: AUTO-WATCH Folders"
        End If


        ' Can only fail in auto-watch mode, because manual mode creates a missing record; the form
        ' then closes before any list is filled.
        If buildinfolderitems(infolderID) < 0 Then
            Me.Close()
            Exit Sub
        End If

        ' Seeds FS_spec with this folder and an empty name, so a manual-mode close with no spec
        ' chosen still hands back a record with the right folder.
        FS_spec.FS_folder = infolderID
        FS_spec.FS_spec = ""

        Dim dt As DataTable

        ' add no-spec-found outfolders
        dt = filcpyDB.OutFolderFindAllByFolderOwner(infolderID, infolderID)
        ' Fallback output folders are stored with the owner equal to the folder itself; spec
        ' output folders use the spec name as owner.
        InFolderOutFolderCBox.Items.Clear()
        buildlist(dt, buildINoutfolders)

        ' add file specs
        dt = filcpyDB.FileSpecFindAllByInFolder(infolderID)
        ' The spec name list is not cleared first; Load fills it only once.
        buildlist(dt, buildINfilespecs)


    End Sub

    ''' <summary>
    ''' Clears and refills the output folder list for the chosen name, then resets FS_spec and looks
    ''' the spec up. On success FSfillinform shows FS_spec as it stands after the lookup. On failure
    ''' the name text is cleared, but the output folder list filled above stays.
    ''' </summary>
    Private Sub SpecNameCBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpecNameCBox2.SelectedIndexChanged

        SpecOutFolderCBox.Text = ""
        SpecOutFolderCBox.Items.Clear()
        Dim num As Integer

        'user selected new spec name - look up database for spec name
        Dim s As String = SpecNameCBox2.SelectedItem

        ' add outfolders for this filespec
        FS_outfolderDT = filcpyDB.OutFolderFindAllByFolderOwner(infolderID, s)
        buildlist(FS_outfolderDT, buildFSoutfolders)

        ' look up filepecs
        FS_spec = Nothing
        ' Only folder and name identify the spec; the remaining fields are reset so no values from
        ' the previous spec go into the lookup.
        FS_spec.FS_folder = infolderID
        FS_spec.FS_spec = s
        FS_spec.FS_in1 = 0
        FS_spec.FS_in2 = 0
        FS_spec.FS_in3 = 0
        FS_spec.FS_out1 = 0
        FS_spec.FS_out2 = 0
        FS_spec.FS_out3 = 0
        FS_spec.FS_xtrastr1 = ""
        FS_spec.FS_xtrastr2 = ""
        FS_spec.FS_xtrastr3 = ""
        num = filcpyDB.FileSpecFind(FS_spec)

        If num < 1 Then ' not found spec
            If num < 0 Then
                s = filcpyDB.GetLastExceptionMsg
                MsgBox("File Spec " & FS_spec.FS_spec & " NOT Found" & ": " & s, 0, "ERROR")
            Else
                MsgBox("File Spec " & FS_spec.FS_spec & " NOT Found", 0, "ERROR")
            End If
            SpecNameCBox2.Text = ""
        Else
            FSfillinform()
        End If

    End Sub
    ''' <summary>
    ''' Builds FS_spec from the controls and adds it (typ 0) or modifies it (any other typ). Blank
    ''' sizes become "0", and non-numeric sizes stop the save with a message. CInt rounds halves to
    ''' even, so "12.5" is saved as 12 and "13.5" as 14. A number beyond Integer range passes
    ''' IsNumeric but raises OverflowException in CInt.
    ''' </summary>
    Private Sub updateFileSpecTBL(ByVal typ As Integer)

        ' 0 = add, 1 = modify
        InRcdSzTB.Text = Trim(InRcdSzTB.Text)
        OutRcdSzTB.Text = Trim(OutRcdSzTB.Text)
        If InRcdSzTB.Text.Length = 0 Then
            InRcdSzTB.Text = "0"
        End If
        If OutRcdSzTB.Text.Length = 0 Then
            OutRcdSzTB.Text = "0"
        End If
        If IsNumeric(InRcdSzTB.Text) = False Then
            MsgBox("ERROR: Input record size must be numeric", 0)
            Exit Sub
        End If
        If IsNumeric(OutRcdSzTB.Text) = False Then
            MsgBox("ERROR: Output record size must be numeric", 0)
            Exit Sub
        End If

        ' Processes pending window messages before the record is built from the controls.
        System.Windows.Forms.Application.DoEvents()

        FS_spec.FS_folder = infolderID
        ' The name comes from the box text, so a name typed but not in the list is what gets
        ' added.
        FS_spec.FS_spec = SpecNameCBox2.Text
        FS_spec.FS_in1 = 0
        FS_spec.FS_in2 = 0
        FS_spec.FS_in3 = 0
        FS_spec.FS_out1 = 0
        FS_spec.FS_out2 = 0
        FS_spec.FS_out3 = 0
        FS_spec.FS_xtrastr1 = ""
        FS_spec.FS_xtrastr2 = ""
        FS_spec.FS_xtrastr3 = ""

        FS_spec.FS_inrec = CInt(InRcdSzTB.Text)
        FS_spec.FS_outrec = CInt(OutRcdSzTB.Text)
        ' If AppendCB is checked but no radio button is, FS_append keeps whatever value FS_spec
        ' already held.
        If AppendCB.Checked Then
            If AppendBackRB.Checked Then
                FS_spec.FS_append = 1
            ElseIf AppendFrontRB.Checked Then
                FS_spec.FS_append = 2
            ElseIf AppendAllRB.Checked Then
                FS_spec.FS_append = 3
            End If
        Else
            FS_spec.FS_append = 0
        End If
        FS_spec.FS_appendtext = Trim(AppendTB.Text)
        If DateCB.Checked Then
            FS_spec.FS_appenddate = 1
        Else
            FS_spec.FS_appenddate = 0
        End If
        ' Always writes "230" or "231", both values FSfillinform recognises when the spec is shown
        ' again.
        If Date23CB.Checked Then
            FS_spec.FS_name23mod = "231"
        Else
            FS_spec.FS_name23mod = "230"
        End If
        If EnaReformatCB.Checked Then
            FS_spec.FS_reformat = 1
        Else
            FS_spec.FS_reformat = 0
        End If
        If InCrCB.Checked Then
            FS_spec.FS_incr = 1
        Else
            FS_spec.FS_incr = 0
        End If
        If InLfCB.Checked Then
            FS_spec.FS_inlf = 1
        Else
            FS_spec.FS_inlf = 0
        End If
        If OutCrCB.Checked Then
            FS_spec.FS_outcr = 1
        Else
            FS_spec.FS_outcr = 0
        End If
        If OutLfCB.Checked Then
            FS_spec.FS_outlf = 1
        Else
            FS_spec.FS_outlf = 0
        End If

        Dim num As Integer

        If typ = 0 Then
            ' add a file to the database
            num = filcpyDB.FileSpecAdd(FS_spec)
            ' Putting the new name in the list makes later saves of the same name go through the
            ' modify path in savespec.
            If num > 0 Then
                Dim badcount As Integer = 0
                SpecNameCBox2.Items.Insert(0, FS_spec.FS_spec)
                ' add all output folders that are in the list
                If SpecOutFolderCBox.Items.Count > 0 Then
                    Dim outF As DB_defines.OutFolderDef
                    outF = Nothing
                    outF.OF_folder = infolderID
                    outF.OF_owner = FS_spec.FS_spec
                    outF.OF_xtrastr1 = ""
                    outF.OF_xtrastr2 = ""
                    Dim ix As Integer = SpecOutFolderCBox.Items.Count
                    ' Walks the list from last to first, reusing outF with only OF_outfolder
                    ' changed. The delete call that runs before each add has its result ignored;
                    ' only an add returning below 1 counts as a failure.
                    Do While ix > 0
                        ix -= 1
                        outF.OF_outfolder = SpecOutFolderCBox.Items.Item(ix).ToString
                        'Try the delete first in case it exists
                        filcpyDB.OutFolderDeleteByFolderOwnerOutfolder(infolderID, FS_spec.FS_spec, outF.OF_outfolder)
                        If filcpyDB.OutFolderAdd(outF) < 1 Then
                            badcount += 1
                        End If
                    Loop
                End If
                If badcount > 0 Then
                    MsgBox("File Spec: " & FS_spec.FS_spec & " added OK, but" & vbCrLf & "Some file spec output folders(" & CStr(badcount) & ") failed to be added")
                Else
                    MsgBox("File Spec: " & FS_spec.FS_spec & " added OK")
                End If
            Else
                MsgBox("File Spec: " & FS_spec.FS_spec & " NOT added")
            End If
        Else
            ' modify the file in the database
            num = filcpyDB.FileSpecMod(FS_spec)
            ' The modify path does not touch output folders; for a spec already in the list,
            ' addoutfolder and the Delete key write them to the database at once.
            If num > 0 Then
                MsgBox("File Spec: " & FS_spec.FS_spec & " modified OK")
            Else
                MsgBox("File Spec: " & FS_spec.FS_spec & " NOT modified")
            End If
        End If

    End Sub
    ''' <summary>
    ''' A name already in the list means modify. A new name means add. The output folder list may
    ''' still hold the folders of the spec last selected, so the user is asked whether to keep them:
    ''' Cancel stops, No empties the list, Yes keeps it. An empty name only shows an error.
    ''' </summary>
    Private Sub savespec()

        If SpecNameCBox2.Text.Length > 0 Then
            If SpecNameCBox2.Items.Contains(SpecNameCBox2.Text) Then
                updateFileSpecTBL(1)
            Else
                If SpecOutFolderCBox.Items.Count > 0 Then
                    Dim ans As MsgBoxResult = MsgBox("Do you want to use file spec output folders currently in the list?", vbYesNoCancel, "Confirmation Required")
                    If ans = MsgBoxResult.Cancel Then
                        Exit Sub
                    ElseIf ans = MsgBoxResult.No Then
                        SpecOutFolderCBox.Text = ""
                        SpecOutFolderCBox.Items.Clear()
                    End If
                End If
                updateFileSpecTBL(0)
            End If
        Else
            MsgBox("ERROR: No File Spec Name Entered", 0)
        End If

    End Sub


    Private Sub SaveSpecBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSpecBTN.Click

        ' The button only opens the spec context menu at the mouse; PointToClient turns the screen
        ' position into button coordinates.
        CMenuStripFS1.Show(Me.SaveSpecBTN, Me.SaveSpecBTN.PointToClient(Control.MousePosition))

    End Sub
    Private Sub SaveFolderBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFolderBTN.Click

        ' Same for the input-folder menu.
        CMenuStripIF1.Show(Me.SaveFolderBTN, Me.SaveFolderBTN.PointToClient(Control.MousePosition))

    End Sub

    ' FILESPEC NAME PROCESSECS
    Private Sub FSCopyALLExcludeOutFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCopyALLExcludeOutFoldersMenuItem.Click
        FScopyALL(False)
    End Sub

    Private Sub FSCopyALLIncludeOutFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCopyALLIncludeOutFoldersMenuItem.Click
        FScopyALL(True)
    End Sub
    ''' <summary>
    ''' Copies every spec in the list, each as FScopybasic copies the displayed one, to one input
    ''' folder picked once in Form3, with each spec's output folders when outfolders is True.
    ''' </summary>
    Private Sub FScopyALL(ByVal outfolders As Boolean)
        ' The target folder is picked once here, and FScopybasic(False) then reuses it from
        ' Form3Response for every spec.
        If CopyToInFolder() <> 0 Then
            Exit Sub
        End If
        Dim cnt As Integer = 0
        Dim outcnt As Integer = 0
        For ix As Integer = 0 To SpecNameCBox2.Items.Count - 1
            ' FScopybasic and FScopyoutfolders both read the name from the box text, so each spec
            ' is set there in turn; the last name stays shown after the loop.
            SpecNameCBox2.Text = SpecNameCBox2.Items.Item(ix).ToString
            If FScopybasic(False) = 0 Then
                cnt += 1
                If outfolders Then
                    ' Output folders are counted only for specs whose own copy succeeded.
                    outcnt += FScopyoutfolders()
                End If
            End If
        Next
        If outfolders Then
            MsgBox("Copied ALL File Specs(" & CStr(cnt) & ") and their Output Folders(" & CStr(outcnt) & ") to " & Form3Response)
        Else
            MsgBox("Copied ALL File Specs(" & CStr(cnt) & ") to " & Form3Response)
        End If
    End Sub
    ''' <summary>
    ''' Copies the displayed spec from this folder to one chosen in Form3, or with pickfolder False
    ''' to the one already in Form3Response. Returns 0 only when the add in the target succeeds. An
    ''' empty name, or a spec not in the database, returns -1 without a message.
    ''' </summary>
    Private Function FScopybasic(Optional ByVal pickfolder As Boolean = True) As Integer

        Dim rv As Integer = -1
        Dim infile As String = SpecNameCBox2.Text
        If infile.Length <= 0 Then
            Return rv
        End If

        ' The source lookup uses this folder and the displayed name; on success the form is
        ' refreshed to show that spec and its output folders before the target is chosen.
        FS_spec.FS_folder = infolderID
        FS_spec.FS_spec = infile
        Dim num As Integer = filcpyDB.FileSpecFind(FS_spec)
        If num > 0 Then
            SpecOutFolderCBox.Text = ""
            SpecOutFolderCBox.Items.Clear()
            ' add outfolders for this filespec
            FS_outfolderDT = filcpyDB.OutFolderFindAllByFolderOwner(infolderID, infile)
            buildlist(FS_outfolderDT, buildFSoutfolders)
            FSfillinform()
            ' The early returns below happen while FS_spec.FS_folder still equals infolderID, so
            ' no restore is needed on those paths.
            num = If(pickfolder, CopyToInFolder(), 0)
            If num <> 0 Then
                Return rv
            End If
            ' check if file spec is already defined
            Dim fs As DB_defines.FileSpecDef
            fs = Nothing
            fs.FS_folder = Form3Response
            fs.FS_spec = infile
            num = filcpyDB.FileSpecFind(fs)
            ' If the target already has this spec, Yes removes it and its output folders there so
            ' the add below can succeed, and No abandons the copy.
            If num > 0 Then
                Dim ans As MsgBoxResult = MsgBox("File Spec Name " & infile & " already exists", vbYesNo, "Delete Existing Entry?")
                If ans = MsgBoxResult.Yes Then
                    ' delete file and outfolders
                    num = filcpyDB.FileSpecDeleteByInFolderFileSpec(Form3Response, infile)
                    num = filcpyDB.OutFolderDeleteByFolderOwner(Form3Response, infile)
                Else
                    Return rv
                End If
            End If
            ' FS_spec still holds the source values loaded by FileSpecFind; only the folder
            ' changes, so the add writes a copy under the target.
            FS_spec.FS_folder = Form3Response
            FS_spec.FS_spec = infile
            num = filcpyDB.FileSpecAdd(FS_spec)
            If num > 0 Then
                rv = 0
            End If
            ' Point FS_spec back at this folder so later saves and copies act on the source again.
            FS_spec.FS_folder = infolderID
            FS_spec.FS_spec = infile
        End If

        Return rv
    End Function
    Private Sub FSCopyExcludeOutFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCopyExcludeOutFoldersMenuItem.Click
        ' The name is trimmed and upper-cased, as in CMenuStripFS1_Opened, before the copy reads
        ' it.
        SpecNameCBox2.Text = UCase(Trim(SpecNameCBox2.Text))
        If FScopybasic() = 0 Then
            ' Form3Response still holds the chosen target after FScopybasic, so the message can
            ' name it.
            MsgBox("Copied File Spec " & SpecNameCBox2.Text & " to " & Form3Response & " OK")
        Else
            MsgBox("File Spec Name " & SpecNameCBox2.Text & " NOT copied to " & Form3Response)
        End If
    End Sub
    Private Sub FSCopyIncludeOutFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCopyIncludeOutFoldersMenuItem.Click
        SpecNameCBox2.Text = UCase(Trim(SpecNameCBox2.Text))
        If FScopybasic() = 0 Then
            MsgBox("Copied File Spec Name " & SpecNameCBox2.Text & " to " & Form3Response & " OK")
            ' Output folders are copied only after the spec itself copied; the list was just
            ' refilled from the database by FScopybasic.
            If SpecOutFolderCBox.Items.Count > 0 Then
                MsgBox("Copied File Spec Name " & SpecNameCBox2.Text & " Output Folders(" & CStr(FScopyoutfolders()) & ")")
            End If
        Else
            MsgBox("File Spec Name " & SpecNameCBox2.Text & " NOT copied to " & Form3Response)
        End If
    End Sub
    ''' <summary>
    ''' Adds the displayed spec's output folders to the same spec in Form3Response. The list here is
    ''' the one rebuilt from the database by FScopybasic. The number returned counts adds that
    ''' returned above 0.
    ''' </summary>
    Private Function FScopyoutfolders() As Integer
        Dim addcount As Integer = 0
        Dim outF As DB_defines.OutFolderDef
        outF = Nothing
        outF.OF_folder = Form3Response
        outF.OF_owner = SpecNameCBox2.Text
        outF.OF_xtrastr1 = ""
        outF.OF_xtrastr2 = ""
        Dim ix As Integer = SpecOutFolderCBox.Items.Count
        Do While ix > 0
            ix -= 1
            ' Adds each folder with no delete first; when an existing target spec was replaced,
            ' FScopybasic has already removed its output folders.
            outF.OF_outfolder = SpecOutFolderCBox.Items.Item(ix).ToString
            If filcpyDB.OutFolderAdd(outF) > 0 Then
                addcount += 1
            End If
        Loop
        Return addcount
    End Function
    ''' <summary>
    ''' Deletes every listed spec in this folder, and its output folders only when that spec's
    ''' delete succeeds; cnt counts those successes. Both lists are cleared whatever the count.
    ''' </summary>
    Private Sub FSDeleteALLMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSDeleteALLMenuItem.Click
        Dim cnt As Integer = 0
        Dim s As String
        Dim ix As Integer = SpecNameCBox2.Items.Count
        Do While ix > 0
            ix -= 1
            s = SpecNameCBox2.Items.Item(ix).ToString
            If filcpyDB.FileSpecDeleteByInFolderFileSpec(infolderID, s) > 0 Then
                filcpyDB.OutFolderDeleteByFolderOwner(infolderID, s)
                cnt += 1
            End If
        Loop
        SpecNameCBox2.Text = ""
        SpecNameCBox2.Items.Clear()
        SpecOutFolderCBox.Text = ""
        SpecOutFolderCBox.Items.Clear()

        MsgBox("Deleted All File Spec Names(" & CStr(cnt) & ") and their Output Folders")

    End Sub
    ''' <summary>
    ''' The name must be an exact list item. Output folders are deleted first, so their count
    ''' appears in either message and they stay deleted even if the spec delete then fails.
    ''' </summary>
    Private Sub FSDeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSDeleteMenuItem.Click
        Dim fs As String = SpecNameCBox2.Text
        Dim ix As Integer = -1
        If SpecNameCBox2.Items.Contains(fs) Then
            ix = SpecNameCBox2.Items.IndexOf(fs)
            Dim ans As MsgBoxResult = MsgBox("Delete File Spec: " & fs & " from the Input Folder " & infolderID, vbYesNo, "Confirm Action")
            If ans = MsgBoxResult.Yes Then
                Dim cnt As Integer = filcpyDB.OutFolderDeleteByFolderOwner(infolderID, fs)
                If filcpyDB.FileSpecDeleteByInFolderFileSpec(infolderID, fs) < 1 Then
                    MsgBox("File Spec(" & fs & ") for Input Folder(" & infolderID & " #" & CStr(cnt) & ") NOT deleted")
                Else
                    SpecNameCBox2.Text = ""
                    SpecNameCBox2.Items.RemoveAt(ix)
                    MsgBox("File Spec(" & fs & ") for Input Folder(" & infolderID & " #" & CStr(cnt) & ") deleted OK")
                End If
            End If
        Else
            MsgBox(fs & " is NOT a member of the file spec names")
        End If
    End Sub
    Private Sub FSSaveMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSSaveMenuItem.Click
        savespec()
    End Sub
    Private Sub CMenuStripFS1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuStripFS1.Opened

        ' Every spec menu action runs after this, so they all see the trimmed, upper-case name.
        SpecNameCBox2.Text = UCase(Trim(SpecNameCBox2.Text))
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Lets the user browse for an output folder for the spec shown and upper-cases the chosen
    ''' path. A path already in the list is refused. With dodb True the folder is written to the
    ''' database at once, owned by the spec name, and listed only if the add succeeds. With dodb
    ''' False it is only listed and is written later by updateFileSpecTBL(0).
    ''' </summary>
    Private Sub addoutfolder(ByVal dodb As Boolean)

        SpecOutFolderCBox.Text = ""
        System.Windows.Forms.Application.DoEvents()
        OutFolderBrowserDLG.ShowNewFolderButton = True
        OutFolderBrowserDLG.Description = "ADD Out Folder for File Spec " & SpecNameCBox2.Text
        ' An empty SelectedPath makes the dialog open without the previous choice.
        OutFolderBrowserDLG.SelectedPath = ""
        If OutFolderBrowserDLG.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If OutFolderBrowserDLG.SelectedPath.Length > 0 Then
                OutFolderBrowserDLG.SelectedPath = UCase(OutFolderBrowserDLG.SelectedPath)
                If SpecOutFolderCBox.Items.Contains(OutFolderBrowserDLG.SelectedPath) Then
                    MsgBox("Folder " & OutFolderBrowserDLG.SelectedPath & " is already a member of the File Spec " & SpecNameCBox2.Text & " output folder list")
                    SpecOutFolderCBox.Text = ""
                    Exit Sub
                End If
                If dodb = True Then
                    ' Every field used by the add is set below.
                    Dim OutF As DB_defines.OutFolderDef
                    OutF.OF_folder = infolderID
                    OutF.OF_owner = SpecNameCBox2.Text
                    OutF.OF_outfolder = OutFolderBrowserDLG.SelectedPath
                    OutF.OF_xtrastr1 = ""
                    OutF.OF_xtrastr2 = ""
                    Dim num As Integer = filcpyDB.OutFolderAdd(OutF)
                    If num < 1 Then
                        SpecOutFolderCBox.Text = ""
                        MsgBox(filcpyDB.GetLastExceptionMsg(), 0, "ERROR")
                    Else
                        SpecOutFolderCBox.Text = OutFolderBrowserDLG.SelectedPath
                        SpecOutFolderCBox.Items.Insert(0, OutFolderBrowserDLG.SelectedPath)
                        MsgBox("Out Folder " & OutF.OF_outfolder & " Added to Database", vbOKOnly, "Notice: Add OK")
                    End If
                Else
                    SpecOutFolderCBox.Text = OutFolderBrowserDLG.SelectedPath
                    SpecOutFolderCBox.Items.Insert(0, OutFolderBrowserDLG.SelectedPath)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A name already in the list is taken as saved, so the new folder goes straight to the
    ''' database; otherwise it waits in the list until the spec is added.
    ''' </summary>
    Private Sub FSoutfolderBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSoutfolderBTN.Click

        SpecNameCBox2.Text = UCase(Trim(SpecNameCBox2.Text))
        If SpecNameCBox2.Text.Length = 0 Then
            MsgBox("No File Spec Selected")
            Exit Sub
        End If
        If SpecNameCBox2.Items.Contains(SpecNameCBox2.Text) Then
            addoutfolder(True)
        Else
            addoutfolder(False)
        End If

    End Sub
    ''' <summary>
    ''' Insert adds an output folder the same way as FSoutfolderBTN; Delete removes the folder whose
    ''' text is shown. The empty-name check runs before the key is looked at, so any key pressed
    ''' with no spec name shows the message.
    ''' </summary>
    Private Sub SpecOutFolderCBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SpecOutFolderCBox.KeyDown

        Dim folder As String = SpecOutFolderCBox.Text
        Dim fs As String = SpecNameCBox2.Text
        folder = UCase(Trim(folder))
        fs = UCase(Trim(fs))
        If fs.Length = 0 Then
            MsgBox("No File Spec Selected")
            Exit Sub
        End If
        Dim ix As Integer = -1
        If e.KeyCode = Keys.Insert Then
            SpecNameCBox2.Text = fs
            If SpecNameCBox2.Items.Contains(fs) Then
                addoutfolder(True)
            Else
                addoutfolder(False)
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            SpecNameCBox2.Text = fs
            SpecOutFolderCBox.Text = folder
            If folder.Length = 0 Then
                MsgBox("No Output Folder Selected")
                Exit Sub
            End If
            If SpecOutFolderCBox.Items.Contains(folder) Then
                ix = SpecOutFolderCBox.Items.IndexOf(folder)
                Dim ans As MsgBoxResult = MsgBox("Delete Output Folder: " & folder & " from File Spec " & fs, vbYesNo, "Confirm Action")
                ' For a spec already saved, the database row is removed first and the list item
                ' only if that succeeds; for an unsaved spec only the list item goes.
                If ans = MsgBoxResult.Yes Then
                    ' if this was done after DB add then delete from DB also
                    If SpecNameCBox2.Items.Contains(fs) Then
                        ' delete DB entry
                        If filcpyDB.OutFolderDeleteByFolderOwnerOutfolder(infolderID, fs, folder) < 1 Then
                            MsgBox("Output Folder(" & folder & ") NOT deleted")
                        Else
                            SpecOutFolderCBox.Text = ""
                            SpecOutFolderCBox.Items.RemoveAt(ix)
                            MsgBox("Output Folder(" & folder & ") deleted OK")
                        End If
                    Else
                        SpecOutFolderCBox.Text = ""
                        SpecOutFolderCBox.Items.RemoveAt(ix)
                    End If
                End If
            Else
                MsgBox(folder & " is NOT a member of the file spec output folders")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reads the fallback controls into IF_parm and writes it with InFolderMod, returning that
    ''' result (callers treat above 0 as success). With neither delete nor archive checked the
    ''' action is 2. As with specs, append checked with no radio button keeps the previous
    ''' IF_append.
    ''' </summary>
    Private Function saveinputfolderparms() As Integer

        IF_parm.IF_folder = infolderID
        IF_parm.IF_type = folderTyp
        IF_parm.IF_xtrastr1 = ""
        IF_parm.IF_xtrastr2 = ""
        If PAdeleteRB.Checked Then
            IF_parm.IF_processaction = 0
        ElseIf PAarchiveRB.Checked Then
            IF_parm.IF_processaction = 1
        Else
            IF_parm.IF_processaction = 2
        End If
        If NFScopyCB.Checked = False Then
            IF_parm.IF_copy = 0
        Else
            IF_parm.IF_copy = 1
        End If
        If NFSappendCB.Checked Then
            If NFSappendBackRB.Checked Then
                IF_parm.IF_append = 1
            ElseIf NFSappendFrontRB.Checked Then
                IF_parm.IF_append = 2
            ElseIf NFSappendAllRB.Checked Then
                IF_parm.IF_append = 3
            End If
        Else
            IF_parm.IF_append = 0
        End If
        IF_parm.IF_appendtext = Trim(NFSappendTB.Text)
        If NFSdateCB.Checked Then
            IF_parm.IF_appenddate = 1
        Else
            IF_parm.IF_appenddate = 0
        End If
        If NFSdate23CB.Checked Then
            IF_parm.IF_name23mod = "231"
        Else
            IF_parm.IF_name23mod = "230"
        End If

        ' Writes under IF_parm.IF_folder, which this function has just set to infolderID.
        Return filcpyDB.InFolderMod(IF_parm)

    End Function

    ' AUTOMATED WATCH FOLDER PROCESSECS
    Private Sub IFSaveInputFolderMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IFSaveInputFolderMenuItem.Click
        If saveinputfolderparms() > 0 Then
            MsgBox("Input Folder: " & IF_parm.IF_folder & " modified OK")
        Else
            MsgBox("Input Folder: " & IF_parm.IF_folder & " NOT modified")
        End If

    End Sub
    ''' <summary>
    ''' Adds a fallback output folder, owned by this folder, to the database at once. A path
    ''' containing "\WINDOWS" or "\PROGRAM FILES" anywhere is refused; for example
    ''' "D:\DATA\WINDOWSOLD" contains "\WINDOWS", so it is refused too. The list is updated only
    ''' when the add succeeds.
    ''' </summary>
    Private Sub IFoutfolderBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IFoutfolderBTN.Click
        OutFolderBrowserDLG.Description = "Out Folder ADD for File Spec NOT Found"
        OutFolderBrowserDLG.SelectedPath = ""
        If OutFolderBrowserDLG.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If OutFolderBrowserDLG.SelectedPath.Length > 0 Then
                OutFolderBrowserDLG.SelectedPath = UCase(OutFolderBrowserDLG.SelectedPath)
                If InStr(OutFolderBrowserDLG.SelectedPath, "\WINDOWS", vbTextCompare) > 0 Then
                    MsgBox("OUTPUT folder " & OutFolderBrowserDLG.SelectedPath & " can not be added for your own safety")
                    InFolderOutFolderCBox.Text = ""
                    Exit Sub
                End If
                If InStr(OutFolderBrowserDLG.SelectedPath, "\PROGRAM FILES", vbTextCompare) > 0 Then
                    MsgBox("OUTPUT folder " & OutFolderBrowserDLG.SelectedPath & " can not be added for your own safety")
                    InFolderOutFolderCBox.Text = ""
                    Exit Sub
                End If
                If InFolderOutFolderCBox.Items.Contains(OutFolderBrowserDLG.SelectedPath) Then
                    MsgBox("OUTPUT Folder " & OutFolderBrowserDLG.SelectedPath & " is already a member of the File Spec NOT Found output folder list")
                    InFolderOutFolderCBox.Text = ""
                    Exit Sub
                End If
                Dim OutF As DB_defines.OutFolderDef
                OutF.OF_folder = infolderID
                OutF.OF_owner = infolderID
                OutF.OF_outfolder = OutFolderBrowserDLG.SelectedPath
                OutF.OF_xtrastr1 = ""
                OutF.OF_xtrastr2 = ""
                Dim num As Integer = filcpyDB.OutFolderAdd(OutF)
                If num < 1 Then
                    InFolderOutFolderCBox.Text = ""
                    MsgBox(filcpyDB.GetLastExceptionMsg(), 0, "ERROR")
                Else
                    InFolderOutFolderCBox.Text = OutFolderBrowserDLG.SelectedPath
                    InFolderOutFolderCBox.Items.Insert(0, OutFolderBrowserDLG.SelectedPath)
                    MsgBox("Out Folder " & OutF.OF_outfolder & " Added to Database", vbOKOnly, "Notice: Add OK")
                End If
            End If
        End If
    End Sub
    Private Sub InFolderOutFolderCBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InFolderOutFolderCBox.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Upper-cased to match list items added through IFoutfolderBTN; the list item is
            ' removed only after the database delete succeeds.
            Dim folder As String = UCase(Trim(InFolderOutFolderCBox.Text))
            If InFolderOutFolderCBox.Items.Contains(folder) Then
                Dim ix As Integer = InFolderOutFolderCBox.Items.IndexOf(folder)
                Dim ans As MsgBoxResult = MsgBox("Delete NO SPEC FOUND Output Folder: " & folder, vbYesNo, "Confirm Action")
                If ans = MsgBoxResult.Yes Then
                    If filcpyDB.OutFolderDeleteByFolderOwnerOutfolder(infolderID, infolderID, folder) < 1 Then
                        MsgBox("NO SPEC FOUND Output Folder(" & folder & ") NOT deleted")
                    Else
                        InFolderOutFolderCBox.Text = ""
                        InFolderOutFolderCBox.Items.RemoveAt(ix)
                        MsgBox("NO SPEC FOUND Output Folder(" & folder & ") deleted OK")
                    End If
                End If
            Else
                MsgBox(folder & " is NOT a member of the file spec output folders")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens Form3 to pick a source folder, which comes back in the shared Form3Response. Clearing
    ''' it first keeps an earlier pick from being reused. An empty pick, or this same folder
    ''' (compared without case), returns -1 after a message; Nothing returns -1 silently. Otherwise
    ''' buildinfolderitems loads the source into IF_parm and the controls, and the values are saved
    ''' under this folder. It returns 0 even if that save fails. In manual mode a source missing
    ''' from the database is created with defaults first.
    ''' </summary>
    Private Function CopyFromInFolder() As Integer

        Form3Response = ""
        Dim frm As New Form3
        frm.desctext = "Select an INPUT folder to copy parameters from"
        frm.titletext = "Copy from an INPUT folder"
        frm.folderTyp = 2
        frm.func = 1
        frm.dbowner = IF_parm.IF_folder
        frm.ShowDialog()

        If Form3Response Is Nothing Then
            Form3Response = ""
        ElseIf Form3Response.Length = 0 Then
            MsgBox("Copy Not Done: No input folder entered!")
        ElseIf StrComp(IF_parm.IF_folder, Form3Response, vbTextCompare) = 0 Then
            MsgBox("Copy Not Done: Can not copy to itself!")
        Else
            If buildinfolderitems(Form3Response) = 0 Then
                ' IF_parm now holds the source's key, so it is pointed back at this folder before
                ' saving.
                IF_parm.IF_folder = infolderID
                If saveinputfolderparms() > 0 Then
                    MsgBox("Copied and Saved parameters from " & Form3Response & " OK")
                Else
                    MsgBox("Parameters from " & Form3Response & " Copied but NOT Saved")
                End If
                Return 0
            Else
                IF_parm.IF_folder = infolderID
            End If
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Handles two menu items; both copy parameters only.
    ''' </summary>
    Private Sub CopyFromExcludeNoSpecFoundOutputFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFromExcludeNoSpecFoundOutputFoldersMenuItem.Click, IFCopyFromAnotherInputFoldersParametersToThisInputFolderMenuItem.Click

        CopyFromInFolder()

    End Sub
    Private Sub CopyFromIncludeNoSpecFoundOutputFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFromIncludeNoSpecFoundOutputFoldersMenuItem.Click
        ' After the parameters are copied, this folder's fallback output folders are replaced with
        ' the source's: existing ones are deleted, the list is rebuilt from the source rows, and
        ' each row is added under this folder. The first failed add stops the loop; rows added
        ' before it stay, and the list already shows every source folder.
        If CopyFromInFolder() = 0 Then
            ' copy the 0 outfolders first
            filcpyDB.OutFolderDeleteByFolderOwner(infolderID, infolderID)
            Dim folderDT As DataTable = filcpyDB.OutFolderFindAllByFolderOwner(Form3Response, Form3Response)
            ' add no-spec-found outfolders
            InFolderOutFolderCBox.Items.Clear()
            buildlist(folderDT, buildINoutfolders)
            If folderDT Is Nothing = False Then
                ' copy each no_spec_found_out_folder
                Dim OutF As DB_defines.OutFolderDef
                OutF.OF_folder = infolderID
                OutF.OF_owner = infolderID
                OutF.OF_xtrastr1 = ""
                OutF.OF_xtrastr2 = ""
                Dim ix As Integer = folderDT.Rows.Count
                If ix > 0 Then
                    Do While ix > 0
                        ix -= 1
                        RW = folderDT.Rows(ix)
                        OutF.OF_outfolder = RW("OF_outfolder")
                        If filcpyDB.OutFolderAdd(OutF) < 1 Then
                            MsgBox("Error adding NoFileSpecFound Output Folders to Input Folder " & infolderID)
                            Exit Sub
                        End If
                    Loop
                End If
            End If
            MsgBox("Copied and Saved NoFileSpecFound Output Folders from " & Form3Response & " OK")
        End If

    End Sub

    ''' <summary>
    ''' Opens Form3 to pick a target folder. Returns 0 only for a non-empty target that differs from
    ''' this folder without regard to case, leaving the target in Form3Response; otherwise returns
    ''' -1.
    ''' </summary>
    Private Function CopyToInFolder() As Integer

        Form3Response = ""
        Dim frm As New Form3
        frm.desctext = "Select an INPUT Folder to copy to"
        frm.titletext = "Copy to an INPUT folder"
        frm.folderTyp = 2
        frm.func = 1
        frm.dbowner = IF_parm.IF_folder
        frm.ShowDialog()

        If Form3Response Is Nothing Then
            Form3Response = ""
        ElseIf Form3Response.Length = 0 Then
            MsgBox("Copy Not Done: No input folder entered!")
        ElseIf StrComp(IF_parm.IF_folder, Form3Response, vbTextCompare) = 0 Then
            MsgBox("Copy Not Done: Can not copy to itself!")
        Else
            Return 0
        End If

        Return -1

    End Function
    Private Sub CopyToExcludeNoSpecFoundOutputFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToExcludeNoSpecFoundOutputFoldersMenuItem.Click, IFCopyToInputFolderMenuItem.Click

        ' Writes this folder's current IF_parm under the target's key with InFolderMod, then
        ' restores IF_folder whether or not that write succeeded.
        If CopyToInFolder() = 0 Then
            'update copy-to folder
            IF_parm.IF_folder = Form3Response
            If filcpyDB.InFolderMod(IF_parm) > 0 Then
                MsgBox("Copied parameters OK: " & Form3Response)
            Else
                Dim errMsg As String = filcpyDB.GetLastExceptionMsg()
                MsgBox("Parameter MOD ERROR for " & Form3Response & " : " & errMsg)
            End If
            IF_parm.IF_folder = infolderID
        End If

    End Sub
    ''' <summary>
    ''' Copies the parameters as above, then replaces the target's fallback output folders with this
    ''' folder's. IF_folder is restored on both branches before any message. A failed add stops the
    ''' loop with earlier adds kept.
    ''' </summary>
    Private Sub CopyToIncludeNoSpecFoundOutputFoldersMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToIncludeNoSpecFoundOutputFoldersMenuItem.Click

        If CopyToInFolder() = 0 Then
            ' copy this input folder to the Copy-To Input Folder
            IF_parm.IF_folder = Form3Response
            If filcpyDB.InFolderMod(IF_parm) > 0 Then
                IF_parm.IF_folder = infolderID
                MsgBox("Copied parameters to " & Form3Response & " OK")
                ' copy the 0 outfolders first
                filcpyDB.OutFolderDeleteByFolderOwner(Form3Response, Form3Response)
                Dim folderDT As DataTable = filcpyDB.OutFolderFindAllByFolderOwner(infolderID, infolderID)
                If folderDT Is Nothing = False Then
                    ' copy each no_spec_found_out_folder
                    Dim OutF As DB_defines.OutFolderDef
                    OutF.OF_folder = Form3Response
                    OutF.OF_owner = Form3Response
                    OutF.OF_xtrastr1 = ""
                    OutF.OF_xtrastr2 = ""
                    Dim ix As Integer = folderDT.Rows.Count
                    If ix > 0 Then
                        Do While ix > 0
                            ix -= 1
                            RW = folderDT.Rows(ix)
                            OutF.OF_outfolder = RW("OF_outfolder")
                            If filcpyDB.OutFolderAdd(OutF) < 1 Then
                                MsgBox("Error adding NoFileSpecFound Output Folders to Input Folder " & Form3Response)
                                Exit Sub
                            End If
                        Loop
                    End If
                End If
                MsgBox("Copied and Saved NoFileSpecFound Output Folders to " & Form3Response & " OK")
            Else
                IF_parm.IF_folder = infolderID
                Dim errMsg As String = filcpyDB.GetLastExceptionMsg()
                MsgBox("Parameter MOD ERROR for " & Form3Response & " : " & errMsg)
            End If
        End If

    End Sub
    ''' <summary>
    ''' With append on and set to "all", Date23CB is cleared and disabled; any other state enables
    ''' it again. The handlers that follow keep the same rule for each control, and the NFS handlers
    ''' do the same for the fallback controls.
    ''' </summary>
    Private Sub AppendAllRB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppendAllRB.Click
        If AppendCB.Checked And AppendAllRB.Checked Then
            Date23CB.Checked = False
            Date23CB.Enabled = False
        Else
            Date23CB.Enabled = True
        End If
    End Sub
    Private Sub NFSappendAllRB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFSappendAllRB.Click
        If NFSappendCB.Checked And NFSappendAllRB.Checked Then
            NFSdate23CB.Checked = False
            NFSdate23CB.Enabled = False
        Else
            NFSdate23CB.Enabled = True
        End If
    End Sub
    Private Sub Date23CB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Date23CB.Click
        ' Undoes a check made while append is set to "all".
        If (Date23CB.Checked) AndAlso (AppendCB.Checked And AppendAllRB.Checked) Then
            Date23CB.Checked = False
            Date23CB.Enabled = False
        End If
    End Sub
    Private Sub NFSdate23CB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFSdate23CB.Click
        If (NFSdate23CB.Checked) AndAlso (NFSappendCB.Checked And NFSappendAllRB.Checked) Then
            NFSdate23CB.Checked = False
            NFSdate23CB.Enabled = False
        End If
    End Sub
    Private Sub AppendBackRB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppendBackRB.Click
        If AppendBackRB.Checked Then
            Date23CB.Enabled = True
        End If
    End Sub
    Private Sub NFSappendBackRB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFSappendBackRB.Click
        If NFSappendBackRB.Checked Then
            NFSdate23CB.Enabled = True
        End If
    End Sub
    Private Sub AppendFrontRB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppendFrontRB.Click
        If AppendFrontRB.Checked Then
            Date23CB.Enabled = True
        End If
    End Sub
    Private Sub NFSappendFrontRB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFSappendFrontRB.Click
        If NFSappendFrontRB.Checked Then
            NFSdate23CB.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Turning append off re-enables Date23CB; turning it on while "all" is selected clears and
    ''' disables it.
    ''' </summary>
    Private Sub AppendCB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppendCB.Click
        If Not AppendCB.Checked Then
            Date23CB.Enabled = True
        ElseIf AppendAllRB.Checked Then
            Date23CB.Checked = False
            Date23CB.Enabled = False
        End If
    End Sub
    Private Sub NFSappendCB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NFSappendCB.Click
        If Not NFSappendCB.Checked Then
            NFSdate23CB.Enabled = True
        ElseIf NFSappendAllRB.Checked Then
            NFSdate23CB.Checked = False
            NFSdate23CB.Enabled = False
        End If
    End Sub
End Class
