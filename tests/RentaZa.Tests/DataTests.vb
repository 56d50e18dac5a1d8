Imports RentaZa.Data

Public Class DataTests
    <Fact>
    Public Sub StringExtensions_TakeRegexOrPlainText()
        ' Text between slashes is a regular expression with trailing flags; with "i" it matches
        ' "Wor" at position 7 regardless of case.
        Assert.Equal(7, StringExtensions.Instr("Hello World", 1, "/w.r/i", CompareMethod.Binary))
        ' Without "i" the lowercase w does not match, giving 0.
        Assert.Equal(0, StringExtensions.Instr("Hello World", 1, "/w.r/", CompareMethod.Binary))
        Assert.Equal(3, StringExtensions.Instr("Hello World", 1, "ll", CompareMethod.Binary))
        ' A start of -1 searches back from the end, finding the l at 10.
        Assert.Equal(10, StringExtensions.InstrRev("Hello World", "l", -1, CompareMethod.Binary))
        ' The "g" flag replaces every vowel, not only the first.
        Assert.Equal("H_ll_ W_rld", StringExtensions.Replace("Hello World", "/[aeiou]/g", "_", 1, -1, CompareMethod.Binary))
        ' The result comes back sorted, not in first-seen order.
        Assert.Equal({"a", "b"}, StringExtensions.RemoveDuplicates({"b", "a", "b"}))
    End Sub

    <Fact>
    Public Sub StringExtensions_InstrRevSearchesARegexBackFromItsStart()
        Assert.Equal(10, StringExtensions.InstrRev("Hello World", "/l/", -1, CompareMethod.Binary))
        ' From 5 the search goes backward and finds the l at 4, the last one not past the start.
        Assert.Equal(4, StringExtensions.InstrRev("Hello World", "/l/", 5, CompareMethod.Binary))
    End Sub

    <Fact>
    Public Sub FileSystemTreeAdapter_GivesSubfoldersAndParent()
        Dim root As New IO.DirectoryInfo(IO.Path.Combine(IO.Path.GetTempPath(), "rz_tree_" & Guid.NewGuid().ToString("N")))
        root.CreateSubdirectory("a")
        root.CreateSubdirectory("b")
        IO.File.WriteAllText(IO.Path.Combine(root.FullName, "file.txt"), "x")
        Dim t As LinqToTree.ILinqTree(Of IO.DirectoryInfo) = New FileSystemTreeAdapter(root)
        ' Only folders are children; file.txt is left out.
        Assert.Equal({"a", "b"}, t.Children().Select(Function(d) d.Name).OrderBy(Function(n) n).ToArray())
        Assert.Equal(root.Parent.FullName, t.Parent.FullName)
        root.Delete(True)
        ' Children reads the disk when called, so after the folder is deleted it throws.
        Assert.Throws(Of IO.DirectoryNotFoundException)(Function() t.Children().ToList())
    End Sub
End Class
