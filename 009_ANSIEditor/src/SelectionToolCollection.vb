''' <summary>
''' Builds and keeps the editor's list of selection tools, ordered by Priority. The constructor
''' fills it through LoadSelectionTools. That method first creates the exported types of the running
''' assembly whose namespace ends in ".MySelectionTools" and that implement an interface named
''' ISelectionTool. It then scans the *.dll files of a Plugins folder under the application base
''' directory. Each tool gets GlobalInit before it is added, and each Add re-sorts the list with
''' SelectionToolCollectionSorterPriority. Dispose calls GlobalFinalize on every tool still in the
''' list.
''' </summary>
Public Class SelectionToolCollection
	Inherits Generic.List(Of ISelectionTool)
	Implements IDisposable

	Private _Plugins As New Generic.List(Of Reflection.Assembly)

	Public Sub New()
		LoadSelectionTools()
	End Sub

	''' <summary>
	''' Compares IDs with String.Equals, which is ordinal and case-sensitive, and stops at the first
	''' match; a Nothing id throws.
	''' </summary>
	Public Overloads Function CheckExistsByCLSID(ByVal id As String) As Boolean
		Dim doesExists As Boolean = False

		For Each tool As ISelectionTool In Me
			If id.Equals(tool.ID) Then
				doesExists = True
				Exit For
			End If
		Next

		Return doesExists
	End Function

	''' <summary>
	''' Every insertion re-sorts, so the list stays in Priority order. Only calls made through a
	''' SelectionToolCollection reference reach this method; through a List(Of ISelectionTool)
	''' reference, the base Add runs without sorting.
	''' </summary>
	Public Overloads Sub Add(ByVal item As ISelectionTool)
		MyBase.Add(item)
		SortTools()
	End Sub

	''' <summary>
	''' Matches by ID rather than by reference, so another instance carrying the same ID is removed
	''' in its place; only the first match goes, and no match does nothing.
	''' </summary>
	Public Overloads Sub Remove(ByVal item As ISelectionTool)
		Dim iIndex As Integer = -1
		If Me.Count > 0 Then
			For i As Integer = 0 To Me.Count - 1
				If Me(i).ID = item.ID Then
					iIndex = i
					Exit For
				End If
			Next
		End If
		If Not iIndex = -1 Then
			Me.RemoveAt(iIndex)
		End If
	End Sub

	Public Overloads Sub RemoveAt(ByVal index As Integer)
		MyBase.RemoveAt(index)
	End Sub

	Public Sub SortTools()
		Dim compare As New SelectionToolCollectionSorterPriority()
		Me.Sort(compare)
	End Sub

	Public Sub LoadSelectionTools()
		' Clearing first makes a second call rebuild the list rather than add duplicates; the
		' cleared tools get no GlobalFinalize call.
		Me.Clear()
		'--- Load Internal Selection Tools
		Dim exeAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
		For Each t As Type In exeAssembly.GetExportedTypes()
			Try
				If Right(t.Namespace, ".MySelectionTools".Length) = ".MySelectionTools" Then
					Dim implementsInterface As Boolean = False
					For Each interf As Type In t.GetInterfaces()
						If interf.Name = "ISelectionTool" Then
							implementsInterface = True
							Exit For
						End If
					Next
					If implementsInterface = True Then
						Try
							' Type.GetType with only the full name finds the type because it lives
							' in this executing assembly; a type without a public parameterless
							' constructor ends in the catch below and is only logged.
							Dim St As Object = Activator.CreateInstance(Type.GetType(t.FullName))
							If TypeOf St Is ISelectionTool Then
								Try
									' A failing GlobalInit is ignored, and the tool is still
									' added.
									DirectCast(St, ISelectionTool).GlobalInit()
								Catch ex As Exception

								End Try
								'--- Add Selection Tool to list ---'
								Me.Add(DirectCast(St, ISelectionTool))
							End If
						Catch Ex As Exception
							Console.WriteLine("Unable to Load SelectionTool Class: " & t.FullName)
						End Try
					End If
				End If
			Catch ex As Exception
				Err.Clear()
			End Try
		Next

		' Construct the path relative to the module I’m using.
		Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
		Dim pluginDirectory As New IO.DirectoryInfo(path)

		Dim securityEvidence As New Security.Policy.Evidence()

		'== Externe Tools Tool match for: ISelectionTool
		Dim matchType As Type = GetType(ISelectionTool)
		If pluginDirectory.Exists Then

			For Each file As IO.FileInfo In pluginDirectory.GetFiles("*.dll")

				Dim newAssembly As Reflection.Assembly = Nothing
				Dim loadedAssembly As Boolean = False

				Try
					Dim NewName As Reflection.AssemblyName = Reflection.AssemblyName.GetAssemblyName(file.FullName)
					newAssembly = Reflection.Assembly.Load(NewName)
					' Every assembly that loads is recorded in _Plugins, including one skipped by
					' the test below.
					_Plugins.Add(newAssembly)
					' A copy of this program's own assembly holds no plugin.
					loadedAssembly = newAssembly IsNot exeAssembly


				Catch ex As Exception
					loadedAssembly = False
				End Try

				If loadedAssembly Then
					Dim assemblyTypes As Type() = Nothing
					Try
						' The last entry of _Plugins is the assembly added just above, so this
						' reads newAssembly's types.
						assemblyTypes = _Plugins(_Plugins.Count - 1).GetTypes()
					Catch ex As Reflection.ReflectionTypeLoadException
						' The types that could be loaded are still tried; the others are Nothing.
						assemblyTypes = ex.Types
					End Try
					' Nothing entries left by a partial load throw at the IsInterface test and are
					' swallowed by the per-type catch.
					For Each t As Type In assemblyTypes

						Try
							Dim typeFound As Boolean = False

							If t.IsInterface Or t.IsAbstract Then
								Continue For
							Else
								' GetInterface matches by full name, so a type implementing a
								' same-named interface from another assembly passes here but fails
								' the DirectCast, which is logged below.
								If t.GetInterface(matchType.FullName) IsNot Nothing Then
									typeFound = True
								End If
							End If

							If typeFound Then
								Try
									Dim sTool As ISelectionTool = DirectCast(Activator.CreateInstance(t), ISelectionTool)
									If sTool IsNot Nothing Then
										' Set before GlobalInit, so the path is already available
										' inside that call.
										sTool.ExternalAssemblyPath = file.FullName
										Try
											sTool.GlobalInit()
										Catch ex As Exception

										End Try
										'--- Add Selection Tool to list ---'
										Me.Add(sTool)
									End If
								Catch Ex As Exception
									Console.WriteLine("Unable to Load SelectionTool Class: " & t.FullName & " from External Plugin: " & file.FullName)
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

	Private disposedValue As Boolean

	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not disposedValue Then
			If disposing Then
				' The editor is closing: each tool finalizes its global state.
				For Each tool As ISelectionTool In Me
					Try
						' An exception from one tool is ignored, so the remaining tools are still
						' finalized.
						tool.GlobalFinalize()
					Catch ex As Exception
					End Try
				Next
			End If
		End If
		disposedValue = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
End Class

<Serializable()> _
Public Class SelectionToolCollectionSorterPriority
	Implements IComparer(Of ISelectionTool)

	Public Function Compare(ByVal p1 As ISelectionTool, ByVal p2 As ISelectionTool) As Integer
		' Sorts ascending by Priority, so tools with 30, 10 and 20 end up as 10, 20, 30; List.Sort
		' is unstable, so equal priorities keep no fixed order.
		Return p1.Priority.CompareTo(p2.Priority)
	End Function

	Public Function Compare1(ByVal x As ISelectionTool, ByVal y As ISelectionTool) As Integer Implements IComparer(Of ISelectionTool).Compare
		Return Compare(x, y)
	End Function
End Class
