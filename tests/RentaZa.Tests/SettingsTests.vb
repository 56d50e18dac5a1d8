Imports RentaZa

Public Class SettingsTests
    Public Enum eMode
        One = 1
        Two = 2
    End Enum

    ''' <summary>
    ''' Each public property is a setting with its default; the constructor's section name goes to
    ''' SubTitle.
    ''' </summary>
    Public Class AppSettings
        Inherits SettingsTemplate
        Public Property Name As String = "default"
        Public Property Enabled As Boolean = False
        Public Property Count As Integer = 1
        Public Property Ratio As Double = 0.5
        Public Property Recent As String() = {}
        Public Property Mode As eMode = eMode.One
        Public Sub New(section As String)
            SubTitle = section
        End Sub
    End Class

    <Fact>
    Public Sub SaveAndLoad_KeepEveryKindOfValueInTheRegistry()
        ' A fresh section name per run keeps values saved by other runs out of what is read back.
        Dim section As String = "T" & Guid.NewGuid().ToString("N")
        Dim s As New AppSettings(section) With {.Name = "x", .Enabled = True, .Count = 42, .Ratio = 2.25,
                                                 .Recent = {"a.ans", "b.ans"}, .Mode = eMode.Two}
        s.Save()
        Dim l As New AppSettings(section)
        ' A new object loads what the first one saved, covering string, Boolean, Integer, Double,
        ' string array and enum values.
        l.Load()
        ' Title is "RentaZa" though only SubTitle was set.
        Assert.Equal("RentaZa", l.Title)
        Assert.Equal(("x", True, 42, 2.25, eMode.Two), (l.Name, l.Enabled, l.Count, l.Ratio, l.Mode))
        Assert.Equal({"a.ans", "b.ans"}, l.Recent)
        ' The Boolean True is stored as the text "1", which ReadVariousSet returns.
        Assert.Equal("1", l.ReadVariousSet("Enabled", "?"))
    End Sub

    <Fact>
    Public Sub Load_KeepsCurrentValuesWhereNothingWasSaved()
        ' Load on a section with nothing saved keeps what was set before it, such as Count 7, and
        ' the defaults.
        Dim l As New AppSettings("T" & Guid.NewGuid().ToString("N")) With {.Count = 7}
        l.Load()
        Assert.Equal(7, l.Count)
        Assert.Equal("default", l.Name)
        Assert.Empty(l.Recent)
    End Sub
End Class
