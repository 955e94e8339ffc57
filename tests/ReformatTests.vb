''' <summary>
''' Checks a task's record reformat through the manual slot. Input records are fixed at inrec bytes,
''' or end in CR LF when incr is set. Each output record is padded or cut to outrec and ends in CR
''' LF when outcr is set, while outrec 0 drops trailing spaces and writes no delimiter.
''' </summary>
Public Class ReformatTests

    ''' <summary>
    ''' Reformats a file (with "~" for each CR LF) through the manual slot, as Process does, and
    ''' returns the output's bytes, or Nothing when no output was written.
    ''' </summary>
    Private Function Reformat(ByVal content As String, ByVal inrec As Integer, ByVal incr As Integer, ByVal outrec As Integer, ByVal outcr As Integer, ByRef msgs As List(Of FileNameQueMsg)) As Byte()
        ' Drains older messages so msgs holds only this task's.
        TakeMessages()
        Dim inFile As String = Path.Combine(NewFolder(), "IN.DAT")
        File.WriteAllText(inFile, content.Replace("~", vbCrLf))
        Dim outDir As String = NewFolder()
        ManualFSpecOutFolders = {outDir}
        Dim spec As FileSpecDef = NewSpec(MANUALinfolder, "*.DAT")
        spec.FS_reformat = 1
        spec.FS_inrec = inrec
        spec.FS_incr = incr
        spec.FS_outrec = outrec
        spec.FS_outcr = outcr

        Assert.Equal(0, TSK_dofile(0, MANUALinfolder, spec.FS_reformat, 1, inFile, "OUT.DAT", spec))
        msgs = WaitTask(0)
        ' The output folder holds OUT.DAT or nothing, never any other file.
        Assert.Equal({"OUT.DAT"}.Take(If(File.Exists(Path.Combine(outDir, "OUT.DAT")), 1, 0)), Directory.GetFiles(outDir).Select(AddressOf Path.GetFileName))
        Dim outFile As String = Path.Combine(outDir, "OUT.DAT")
        Return If(File.Exists(outFile), File.ReadAllBytes(outFile), Nothing)
    End Function

    ''' <summary>
    ''' ABCDEFGHIJ at inrec 5 makes ABCDE and FGHIJ, each padded with two spaces to outrec 7 and
    ''' ended with CR LF; with outrec 3 they are cut to ABC and FGH.
    ''' </summary>
    <Theory>
    <InlineData("ABCDEFGHIJ", 5, 0, 7, 1, "ABCDE  ~FGHIJ  ~")>
    <InlineData("AB   CD   ", 5, 0, 0, 0, "ABCD")>
    <InlineData("ABCDEFGHIJ", 5, 0, 3, 0, "ABCFGH")>
    <InlineData("AB~CDEFG~", 0, 1, 4, 1, "AB  ~CDEF~")>
    <InlineData("AB  ~CD~", 0, 1, 0, 0, "ABCD")>
    Public Sub RecordsAreReformatted(ByVal content As String, ByVal inrec As Integer, ByVal incr As Integer, ByVal outrec As Integer, ByVal outcr As Integer, ByVal expected As String)
        Dim msgs As List(Of FileNameQueMsg) = Nothing
        Dim result As Byte() = Reformat(content, inrec, incr, outrec, outcr, msgs)

        Assert.Equal("OK", msgs.Last().FileExtension)
        Assert.Equal(Text.Encoding.ASCII.GetBytes(expected.Replace("~", vbCrLf)), result)
    End Sub

    <Theory>
    <InlineData("", 5, 0, "file is zero bytes")>
    <InlineData("ABCDEFGHIJ", 0, 0, "record size=0 and no delimiters")>
    <InlineData("AB~CD~", 5, 0, "delimiter found but not specified")>
    Public Sub UnfitInputIsReported(ByVal content As String, ByVal inrec As Integer, ByVal incr As Integer, ByVal reason As String)
        Dim msgs As List(Of FileNameQueMsg) = Nothing

        ' Unfit input writes no output, and the reason ends one message's FileName.
        Assert.Null(Reformat(content, inrec, incr, 10, 1, msgs))
        Assert.Contains(msgs, Function(m) m.FileName.EndsWith(reason))
        Assert.Equal("with errors(1) encountered", msgs.Last().FileExtension)
    End Sub

End Class
