''' <summary>
''' Gathers shared definitions: three table-name constants, one process-wide mutex, a default
''' directory string, and three plain record structures used elsewhere.
''' </summary>
Public Module DB_defines

    Public Const INFOLDERS_TBL As String = "IF_TBL"
    Public Const OUTFOLDERS_TBL As String = "OF_TBL"
    Public Const FILESPECS_TBL As String = "FS_TBL"

    ''' <summary>
    ''' Threading.Mutex is thread-affine, so ReleaseMutex must run on the same thread that called
    ''' WaitOne.
    ''' </summary>
    Public AccessMutex As New Threading.Mutex

    ''' <summary>
    ''' Public and mutable, so any code may reassign it; the default is a bare drive letter with no
    ''' trailing separator.
    ''' </summary>
    Public DBdirectory As String = "C:"

#Region "Inbound Folder Structures"


    ''' <summary>
    ''' As structures, these records are copied on assignment, so editing a copy leaves the original
    ''' unchanged. Unset strings are Nothing and unset integers are zero.
    ''' </summary>
    Public Structure InFolderDef
        Public IF_folder As String
        Public IF_type As Integer
        Public IF_processaction As Integer
        Public IF_copy As Integer
        Public IF_append As Integer
        Public IF_appendtext As String
        Public IF_appenddate As Integer
        Public IF_name23mod As String
        Public IF_xtrastr1 As String
        Public IF_xtrastr2 As String
    End Structure

    Public Structure OutFolderDef
        Public OF_folder As String
        Public OF_owner As String
        Public OF_outfolder As String
        Public OF_xtrastr1 As String
        Public OF_xtrastr2 As String
    End Structure

    ''' <summary>
    ''' Zero in any integer field cannot be told apart from a field that was never assigned.
    ''' </summary>
    Public Structure FileSpecDef
        Public FS_folder As String
        Public FS_spec As String
        Public FS_append As Integer
        Public FS_appendtext As String
        Public FS_appenddate As Integer
        Public FS_name23mod As String
        Public FS_xtrastr1 As String
        Public FS_xtrastr2 As String
        Public FS_xtrastr3 As String
        Public FS_reformat As Integer
        Public FS_inrec As Integer
        Public FS_incr As Integer
        Public FS_inlf As Integer
        Public FS_in1 As Integer
        Public FS_in2 As Integer
        Public FS_in3 As Integer
        Public FS_outrec As Integer
        Public FS_outcr As Integer
        Public FS_outlf As Integer
        Public FS_out1 As Integer
        Public FS_out2 As Integer
        Public FS_out3 As Integer
    End Structure

#End Region

End Module
