Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables

''' <summary>
''' Every test calls Editor.Start, which starts the editor only once per process, so these tests
''' read the global oEditTools and oSelectionTools that start-up loaded.
''' </summary>
Public Class LoaderTests

    <Fact>
    Public Sub LoadsSelectAndThePluginToolsInPriorityOrder()
        Editor.Start()
        ' The first five tools must appear in this exact order. The last two are sorted before
        ' comparing, so their order among themselves is not checked.
        Assert.Equal({"Select", "Eraser", "Paint Roller", "Gradient Fill", "Color Picker"}, oEditTools.Take(5).Select(Function(t) t.ToolLabel))
        Assert.Equal({"Fill Tool", "Paint Tool"}, oEditTools.Skip(5).Select(Function(t) t.ToolLabel).OrderBy(Function(s) s))
        ' Every tool after Select must come from Plugins/EditTools.dll. Path.Combine gives the
        ' separator of the platform the tests run on.
        Assert.True(oEditTools.Skip(1).All(Function(t) t.ExternalAssemblyPath.EndsWith(IO.Path.Combine("Plugins", "EditTools.dll"))))
        Assert.Equal({"&Fill", "&Copy", "C&lear", "Cu&t", "Flip &Horizontal", "Flip &Vertical"}, oSelectionTools.Select(Function(t) t.ContextMenuLabel))
    End Sub

    <Fact>
    Public Sub ACopyOfTheEditorInPluginsAddsNoTool()
        Editor.Start()
        Dim copy As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins", "EditorCopy.dll")
        ' The copy overwrites any earlier one. A new EditToolCollection scans Plugins again, and
        ' it must yield the same IDs in the same order, so the editor's own types are not added a
        ' second time.
        IO.File.Copy(GetType(EditToolCollection).Assembly.Location, copy, True)
        Try
            Dim tools As New EditToolCollection
            Assert.Equal(oEditTools.Select(Function(t) t.ID), tools.Select(Function(t) t.ID))
            Assert.Equal(oSelectionTools.Count, New SelectionToolCollection().Count)
        Finally
            ' Removing the copy keeps later collections from scanning it.
            IO.File.Delete(copy)
        End Try
    End Sub

    <Fact>
    Public Sub APluginWhoseTypesCannotLoadStopsNoCollection()
        Editor.Start()
        ' Broken.dll in Plugins holds a class whose base class lives in Missing.dll, which is nowhere
        ' to be found, so GetTypes fails on it.
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Dim plugins As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
        ' Both assemblies are built with Reflection.Emit for saving. Missing is saved to a
        ' temporary folder that is not probed, and Broken is saved into Plugins, where the
        ' collections look.
        Dim missing = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("Missing"), Reflection.Emit.AssemblyBuilderAccess.Save, tmp)
        Dim baseType As Type = missing.DefineDynamicModule("Missing", "Missing.dll").DefineType("MissingBase", Reflection.TypeAttributes.Public).CreateType()
        Dim broken = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("Broken"), Reflection.Emit.AssemblyBuilderAccess.Save, plugins)
        broken.DefineDynamicModule("Broken", "Broken.dll").DefineType("BrokenTool", Reflection.TypeAttributes.Public, baseType).CreateType()
        ' The temporary folder must exist before Missing.dll is saved into it.
        IO.Directory.CreateDirectory(tmp)
        missing.Save("Missing.dll")
        broken.Save("Broken.dll")
        Try
            ' Loading BrokenTool's types fails. Each collection must still come out with the same
            ' count as the global one.
            Assert.Equal(oEditTools.Count, New EditToolCollection().Count)
            Assert.Equal(oSelectionTools.Count, New SelectionToolCollection().Count)
        Finally
            IO.File.Delete(IO.Path.Combine(plugins, "Broken.dll"))
            IO.Directory.Delete(tmp, True)
        End Try
    End Sub

    <Fact>
    Public Sub TrackedListsAndEnumsComeBackAsTheyWereSaved()
        Editor.Start()
        Dim g As EditTools.MyEditTools.GradientFillTool = oEditTools.OfType(Of EditTools.MyEditTools.GradientFillTool).First
        g.GradientColors = New List(Of Short) From {4, 12, 14}
        g.GradientType = EditTools.eGradientType.Radial
        ' The values are saved, then the live properties are replaced. What
        ' GetSavedPropertiesForTool returns must be the values held at save time.
        oEditTools.SavePropertiesForTool(g)
        g.GradientColors = New List(Of Short)({1})
        g.GradientType = EditTools.eGradientType.Linear
        Dim saved As Dictionary(Of String, Object) = oEditTools.GetSavedPropertiesForTool(g.ID)
        Assert.Equal(New Short() {4, 12, 14}, CType(saved("GradientColors"), List(Of Short)))
        ' The enum comes back as the enum value, not as its name or number.
        Assert.Equal(EditTools.eGradientType.Radial, saved("GradientType"))

        ' An array is saved as its items, as a list is.
        Dim m As New MarksTool With {.Marks = {3, 7}}
        oEditTools.SavePropertiesForTool(m)
        m.Marks = {1}
        ' The array is reassigned after saving, so a match with {3, 7} shows that the saved
        ' Short() kept the earlier items.
        Assert.Equal(New Short() {3, 7}, CType(oEditTools.GetSavedPropertiesForTool(m)("Marks"), Short()))
    End Sub

    ''' <summary>A tool that tracks an array.</summary>
    Public Class MarksTool
        Inherits EditToolTemplate
        ''' <summary>
        ''' Declared as an array rather than a list, to reach the array path of saving.
        ''' </summary>
        Public Property Marks As Short()
        Public Overrides ReadOnly Property ID As String
            Get
                ' The ID is the key under which the tool's properties are saved and looked up.
                Return "LoaderTests.MarksTool"
            End Get
        End Property
        Public Overrides ReadOnly Property TrackedPropertes As String()
            Get
                ' Only properties named here are saved by SavePropertiesForTool.
                Return {"Marks"}
            End Get
        End Property
    End Class

End Class
