' Keeps the editor's tools in a list ordered by ascending Priority, filling it from two places:
' the program's own exported types whose namespace ends in ".MyEditTools", and DLLs in a "Plugins"
' folder under the application's base directory. Each tool found is created, given one GlobalInit
' call and added through the sorting Add, so the list is re-sorted after every insertion. Lookups
' match by the tool's ID string. Tracked tool properties are saved to, and read back from, the
' settings store as text under the key ID & "_" & property name.
Imports System.Reflection
Imports System.Security.Permissions
Public Class EditToolCollection
    Inherits List(Of IEditTool)
    Implements IDisposable

    Public Sub New()
        Call LoadSelectionTools()
    End Sub

    ''' <summary>
    ''' Returns the first tool whose ID matches, or Nothing. It compares with VB "=", which treats
    ''' Nothing and "" as equal, unlike the Equals calls in IndexByID and CheckExistsByCLSID.
    ''' </summary>
    Public Function ToolByID(ByVal ID As String) As IEditTool
        Dim functionReturnValue As IEditTool = Nothing
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                If Item(i).ID = ID Then
                    functionReturnValue = Item(i)
                    Exit For
                End If
            Next
        End If
        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Ordinal, case-sensitive match through String.Equals, so a Nothing ID throws rather than
    ''' returning -1.
    ''' </summary>
    Public Function IndexByID(ByVal ID As String) As Integer
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                If ID.Equals(Item(i).ID) Then Return i
            Next
            Return -1
        Else
            Return -1
        End If
    End Function

    Public Function IDByIndex(ByVal Index As Integer) As String
        ' Any out-of-range index, negative included, gives "" instead of throwing.
        If Index < 0 Or Index >= Count Then
            Return ""
        Else
            Return Item(Index).ID
        End If
    End Function

    Public Function CheckExistsByCLSID(ByVal id As String) As Boolean
        For Each p As IEditTool In Me
            If id.Equals(p.ID) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shadows only hides List.Add, so code holding the object as List(Of IEditTool) reaches the
    ''' base Add and skips the re-sort.
    ''' </summary>
    Public Shadows Sub Add(ByVal item As IEditTool)
        MyBase.Add(item)
        'Sort!
        Call SortTools()
    End Sub

    ''' <summary>
    ''' Matches by ID, not by reference, and removes only the first tool with that ID. An item that
    ''' is not found is ignored.
    ''' </summary>
    Public Shadows Sub Remove(ByVal item As IEditTool)
        Dim index As Integer = -1
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                If MyBase.Item(i).ID = item.ID Then
                    index = i
                    Exit For
                End If
            Next
        End If
        If Not index = -1 Then
            RemoveAt(index)
        End If
    End Sub

    Public Shadows Sub RemoveAt(ByVal index As Integer)
        MyBase.RemoveAt(index)
    End Sub


    Public Sub SortTools()
        Dim cc As New EditToolCollectionSorterPriority
        'Sort
        Me.Sort(cc)
    End Sub

    ''' <summary>
    ''' The list is cleared first, so calling this again rebuilds it from scratch rather than
    ''' appending duplicates.
    ''' </summary>
    Public Sub LoadSelectionTools()
        Clear()
        Dim ea As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        For Each t As Type In ea.GetExportedTypes
            Try
                ' Only types in a namespace ending in ".MyEditTools" are considered. Any failure
                ' while inspecting a type is swallowed by the outer Try.
                If Right(t.[Namespace], ".MyEditTools".Length) = ".MyEditTools" Then
                    Dim found As Boolean = False
                    For Each i As Type In t.GetInterfaces
                        ' The interface is matched by its simple name only; the TypeOf check below
                        ' confirms the created object really implements IEditTool.
                        If i.Name = "IEditTool" Then
                            found = True
                            Exit For
                        End If
                    Next
                    If found Then
                        Try
                            ' If the name lookup returns Nothing or the constructor fails, the
                            ' exception is caught and the type is reported on the console and
                            ' skipped.
                            Dim v = Activator.CreateInstance(System.Type.GetType(t.FullName))
                            If TypeOf v Is IEditTool Then
                                Try
                                    ' A GlobalInit failure is ignored, and the tool is still
                                    ' added.
                                    DirectCast(v, IEditTool).GlobalInit()
                                Catch ex As Exception

                                End Try
                                Me.Add(v)
                            End If
                        Catch ex As Exception
                            Console.WriteLine("Unable to Load EditTool Class: " & t.FullName)
                        End Try
                    End If
                End If
            Catch ex As Exception
                Err.Clear()
            End Try
        Next

        Dim pluginspath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
        Dim dir As New IO.DirectoryInfo(pluginspath)
        Dim e As New Security.Policy.Evidence
        Dim tPlugin As System.Type = GetType(IEditTool)
        ' With no Plugins folder, only the built-in tools are loaded.
        If dir.Exists = True Then
            For Each fi As IO.FileInfo In dir.GetFiles("*.dll")
                Dim tAssembly As System.Reflection.Assembly = Nothing
                Dim assemblyLoaded As Boolean = False

                Try
                    Dim yourAssemblyName = System.Reflection.AssemblyName.GetAssemblyName(fi.FullName)
                    ' Loading by assembly name rather than path lets the runtime return an
                    ' assembly that is already loaded with the same identity; that is how a copy
                    ' of the program itself is recognised below.
                    tAssembly = System.Reflection.Assembly.Load(yourAssemblyName)

                    ' The assembly is recorded before the own-assembly check, so _Plugins can also
                    ' hold the executing assembly.
                    _Plugins.Add(tAssembly)
                    ' A copy of this program's own assembly holds no plugin, only the template.
                    assemblyLoaded = tAssembly IsNot ea
                Catch ex As Exception
                    assemblyLoaded = False
                End Try
                If assemblyLoaded Then
                    Dim tTypes As Type() = Nothing
                    Try
                        ' The last entry of _Plugins is the assembly just loaded in this
                        ' iteration.
                        tTypes = _Plugins.Item(_Plugins.Count - 1).GetTypes
                    Catch ex As ReflectionTypeLoadException
                        ' The types that could be loaded are still tried; the others are Nothing.
                        tTypes = ex.Types
                    End Try
                    For Each t As Type In tTypes
                        ' A Nothing entry left by a partial type load throws on its first member
                        ' access and is skipped by the outer Catch.
                        Try
                            Dim IsPlugin As Boolean = False

                            If t.IsInterface Or t.IsAbstract Then
                                Continue For
                            End If

                            ' The interface is looked up by full name, so a same-named interface
                            ' from another assembly passes here. The cast below then fails and is
                            ' reported as an unloadable class.
                            If Not t.GetInterface(tPlugin.FullName) Is Nothing Then
                                IsPlugin = True
                            End If

                            If IsPlugin Then
                                Try
                                    Dim ic As IEditTool = CType(Activator.CreateInstance(t), IEditTool)
                                    If ic IsNot Nothing Then
                                        'Add External Assembly Path
                                        ic.ExternalAssemblyPath = fi.FullName

                                        Try
                                            ic.GlobalInit()
                                        Catch ex As Exception

                                        End Try

                                        Add(ic)
                                    End If
                                Catch ex As Exception
                                    Console.WriteLine("Unable to Load EditTool Class: " & t.FullName & " from External Plugin: " & fi.FullName)
                                End Try
                            End If
                        Catch ex As Exception
                            Err.Clear()
                        End Try
                    Next
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' The ID must be present; otherwise IndexByID gives -1 and Item(-1) throws.
    ''' </summary>
    Public Function GetSavedPropertiesForTool(ByVal ID As String) As Dictionary(Of String, Object)
        Return GetSavedPropertiesForTool(Item(IndexByID(ID)))
    End Function

    Public Function GetSavedPropertiesForTool(ByVal Index As Integer) As Dictionary(Of String, Object)
        Return GetSavedPropertiesForTool(Item(Index))
    End Function

    ''' <summary>
    ''' Returns Nothing when the tool exposes no array of tracked property names. Otherwise it maps
    ''' each non-Nothing tracked property to its stored value, converted back to the property's
    ''' current runtime type.
    ''' </summary>
    Public Function GetSavedPropertiesForTool(ByVal t As IEditTool) As Dictionary(Of String, Object)
        Dim rv As Dictionary(Of String, Object) = Nothing
        Dim proparray As Object = Nothing
        Try
            proparray = InterfaceRoutines.GetPropertyFromPropertyName("TrackedPropertes", t, Nothing)
        Catch ex As Exception

        End Try
        If Not proparray Is Nothing AndAlso IsArray(proparray) Then
            rv = New Dictionary(Of String, Object)
            For i As Integer = 0 To DirectCast(proparray, Object()).Length - 1
                Dim propname As String = DirectCast(proparray, Object())(i).ToString
                Dim propvalue As Object = InterfaceRoutines.GetPropertyFromPropertyName(propname, t, Nothing)
                If Not propvalue Is Nothing Then
                    'Not Null
                    Dim sValue As String = ""
                    Dim IsList = False
                    Dim v = propvalue.GetType
                    ' Arrays and types whose name starts with "IList" or "List" are treated as
                    ' lists and stored as comma-joined text. For example, a List(Of Integer)
                    ' holding 1, 2 and 3 becomes "1,2,3"; every other value uses ToString.
                    If (v.IsGenericType OrElse v.IsArray) AndAlso (v.Name.StartsWith("IList") OrElse v.Name.StartsWith("List") OrElse v.IsArray) Then
                        If v.IsArray OrElse v.GetGenericArguments().Length > 0 Then
                            IsList = True
                            Try
                                sValue = String.Join(",", CType(propvalue, IEnumerable).Cast(Of Object))
                            Catch ex As Exception
                                sValue = "Error. Unable to handle Value Type."
                            End Try
                        End If
                    End If
                    If Not IsList Then
                        sValue = propvalue.ToString
                    End If

                    ' For example, tool ID "pen" and property "Size" use the key "pen_Size". The
                    ' current text is passed along with the key.
                    Dim sValueLoaded = GlobalSupport.GlobalSupport_Variables.oSettings.ReadVariousSet(t.ID & "_" & propname, sValue)
                    ' When the stored text equals the current text, the live value is returned
                    ' without any conversion.
                    If sValue = sValueLoaded Then
                        rv.Add(propname, propvalue)
                    Else
                        If Not IsList Then
                            ' CTypeDynamic turns the stored text into the property's runtime
                            ' type, an enum is parsed from its name. A failed conversion is not
                            ' caught here and leaves the method.
                            rv.Add(propname, If(v.IsEnum, [Enum].Parse(v, sValueLoaded), CTypeDynamic(sValueLoaded, v)))
                        Else
                            Dim lenumeratedtype = If(v.IsArray, v.GetElementType, v.GetGenericArguments()(0))
                            ' Empty pieces are dropped, so ",1,,2" restores two elements. If no
                            ' pieces remain, the property is left out of the result.
                            Dim lvalues = sValueLoaded.ToString.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s).ToList
                            If lvalues.Count > 0 Then
                                Dim lArray As Array = Array.CreateInstance(lenumeratedtype, lvalues.Count)
                                For iv As Integer = 0 To lArray.Length - 1
                                    lArray(iv) = CTypeDynamic(lvalues(iv), lenumeratedtype)
                                Next
                                If v.IsArray Then
                                    rv.Add(propname, lArray)
                                Else
                                    ' The list type is built by passing the converted element
                                    ' array to its constructor.
                                    rv.Add(propname, Activator.CreateInstance(v, lArray))
                                End If
                            End If
                        End If
                    End If
                End If

            Next
        End If
        Return rv
    End Function

    Public Sub SavePropertiesForTool(ByVal ID As String)
        SavePropertiesForTool(Item(IndexByID(ID)))
    End Sub
    Public Sub SavePropertiesForTool(ByVal Index As Integer)
        SavePropertiesForTool(Item(Index))
    End Sub

    ''' <summary>
    ''' Writes each non-Nothing tracked property using the same text encoding and key as the reader
    ''' above, so the two must stay in step. Write errors are swallowed per property.
    ''' </summary>
    Public Sub SavePropertiesForTool(ByVal t As IEditTool)
        Dim proparray As Object = Nothing
        Try
            proparray = InterfaceRoutines.GetPropertyFromPropertyName("TrackedPropertes", t, Nothing)
        Catch ex As Exception

        End Try
        If Not proparray Is Nothing AndAlso IsArray(proparray) Then
            For i As Integer = 0 To DirectCast(proparray, Object()).Length - 1
                Dim propname As String = DirectCast(proparray, Object())(i).ToString
                Dim propvalue As Object = InterfaceRoutines.GetPropertyFromPropertyName(propname, t, Nothing)
                If Not propvalue Is Nothing Then
                    'Not Null
                    Dim sValue As String = ""
                    Dim IsList = False
                    Dim v = propvalue.GetType
                    If (v.IsGenericType OrElse v.IsArray) AndAlso (v.Name.StartsWith("IList") OrElse v.Name.StartsWith("List") OrElse v.IsArray) Then
                        If v.IsArray OrElse v.GetGenericArguments().Length > 0 Then
                            IsList = True
                            Try
                                sValue = String.Join(",", CType(propvalue, IEnumerable).Cast(Of Object))
                            Catch ex As Exception
                                sValue = "Error. Unable to handle Value Type."
                            End Try
                        End If
                    End If
                    If Not IsList Then
                        sValue = propvalue.ToString
                    End If
                    Try
                        GlobalSupport.GlobalSupport_Variables.oSettings.SaveVariousSet(t.ID & "_" & propname, sValue)
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' No resources are released here; the flag only records that Dispose has run.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#Region "Members"
    ''' <summary>
    ''' Holds every assembly loaded from the Plugins folder, in load order.
    ''' </summary>
    Private _Plugins As New List(Of Reflection.Assembly)
#End Region
End Class

''' <summary>
''' Orders tools by ascending Priority through the Priority type's CompareTo. Both arguments must be
''' non-Nothing.
''' </summary>
<Serializable()>
Public Class EditToolCollectionSorterPriority
    Implements IComparer(Of IEditTool)

    Public Function Compare(ByVal p1 As IEditTool, ByVal p2 As IEditTool) As Integer
        Return p1.Priority.CompareTo(p2.Priority)
    End Function

    ''' <summary>
    ''' This is the actual IComparer implementation and simply forwards to Compare.
    ''' </summary>
    Public Function Compare1(ByVal x As IEditTool, ByVal y As IEditTool) As Integer Implements IComparer(Of IEditTool).Compare
        Return Compare(x, y)
    End Function

End Class
