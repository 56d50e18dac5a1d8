' Stand-in for the self-extracting packs the installer runs beside its dll, ATEFONTS.EXE and
' SAMPLEDATA.EXE, called as: ATEFONTS.EXE -y -o"<folder>". Copied under a pack's name, it unpacks the
' zip archive of the same name beside it (ATEFONTS.zip, SAMPLEDATA.zip) into the folder; -y
' overwrites files that are already there.
Module SelfExtractor

    Function Main(ByVal args As String()) As Integer
        Dim sOutFolder As String = Environment.CurrentDirectory
        Dim bOverwrite As Boolean = False
        For Each sArg As String In args
            If sArg.ToLower = "-y" Then bOverwrite = True
            If sArg.ToLower.StartsWith("-o") Then sOutFolder = sArg.Substring(2).Trim(""""c)
        Next

        Dim sExe As String = Reflection.Assembly.GetExecutingAssembly.Location
        Dim sPack As String = IO.Path.Combine(IO.Path.GetDirectoryName(sExe), IO.Path.GetFileNameWithoutExtension(sExe) & ".zip")
        Using oZip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(sPack)
            For Each oEntry As IO.Compression.ZipArchiveEntry In oZip.Entries
                Dim sTarget As String = IO.Path.Combine(sOutFolder, oEntry.FullName)
                If oEntry.Name = "" Then
                    IO.Directory.CreateDirectory(sTarget)
                ElseIf bOverwrite Or Not IO.File.Exists(sTarget) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sTarget))
                    IO.Compression.ZipFileExtensions.ExtractToFile(oEntry, sTarget, True)
                End If
            Next
        End Using
        Console.WriteLine("Extracted " & sPack & " to " & sOutFolder)
        Return 0
    End Function

End Module
