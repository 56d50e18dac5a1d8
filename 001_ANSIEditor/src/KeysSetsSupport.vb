' Keeps a SQL Server Compact index of key-set files in sync with the *.Key files in the
' application's Keys folder. UpdateKeysSetsIndex first removes index rows whose file no longer
' exists, then loads each top-level *.Key file and inserts or updates its row by ID. The two
' helper functions each open their own connection from the shared connection string: one runs
' row-changing statements, the other reads a single Num value. Values are written into the SQL
' text with single quotes doubled.
Imports System.Data.SqlServerCe
Imports System.IO

Public Module KeysSetsSupport
	Function KeysSetsDBConnectionString() As String
		Return "Data Source=" & Path.Combine(AppFolder, "Keys\KeysSetsIndex.sdf")
	End Function

	Sub UpdateKeysSetsIndex()
		' Check the KeysSets db (GetFilesNames)
		' Delete missing files entries
		' Check for other KeysSets in the KeysSets folder missing from the DB and add them

		Dim KeysSetsFolder As New IO.DirectoryInfo(Path.Combine(AppFolder, "Keys"))

		Dim Query As String = ""

		Using KeysSetsConnection As New SqlCeConnection(KeysSetsDBConnectionString)
			If KeysSetsConnection.State = ConnectionState.Closed Then KeysSetsConnection.Open()

			Using dt As New SqlCeCommand("SELECT [Id],[FileName] FROM [KeysSets] Order By [FileName]", KeysSetsConnection)
				dt.CommandTimeout = 0
				Using sdr As SqlCeDataReader = dt.ExecuteReader

					Dim KeysSetID As String
					Dim KeysSetFN As String

					' Each row's FileName is resolved against the Keys folder, and if that file is
					' missing, the row is deleted by its Id.
					While sdr.Read = True
						KeysSetID = sdr("Id")
						KeysSetFN = sdr("FileName")

						If IO.File.Exists(Path.Combine(KeysSetsFolder.FullName, KeysSetFN)) = False Then
							Query = "DELETE FROM [KeysSets] WHERE (([Id] = '" & Replace(KeysSetID, "'", "''") & "'))"
							Using dcm As New SqlCeCommand(Query, KeysSetsConnection)
								dcm.CommandTimeout = 0
								dcm.ExecuteNonQuery()
								dcm.Dispose()
							End Using
						End If

					End While

					sdr.Dispose()
				End Using
				dt.Dispose()
			End Using
			KeysSetsConnection.Close()
			KeysSetsConnection.Dispose()
		End Using

		' Check for other KeysSets in the KeysSets folder missing from the DB and add them
		For Each check In KeysSetsFolder.GetFiles("*.Key", IO.SearchOption.TopDirectoryOnly)
			Dim NewKeysSet As New KeysSet
			' Files for which LoadFromFile returns False are skipped entirely, so no row is added
			' for them and any row already naming them is left as it is.
			If NewKeysSet.LoadFromFile(check.FullName) = True Then
				Query = "Select Count([ID]) As [Num] from [KeysSets] Where [Id] = '" & Replace(NewKeysSet.ID, "'", "''") & "'"

				' The branch depends on the ID stored in the file, not on its name: a renamed file
				' with a known ID updates that row's FileName and Label rather than adding a
				' second row.
				If KeysSetsCountQuery(Query) = 0 Then
					Query = "INSERT INTO [KeysSets] ([Id],[FileName],[Label]) Values('" & Replace(NewKeysSet.ID, "'", "''") & "','" & Replace(check.Name, "'", "''") & "','" & Replace(NewKeysSet.Label, "'", "''") & "')"
					KeysSetsExecQuery(Query)
				Else
					Query = "UPDATE [KeysSets] SET [FileName] = '" & Replace(check.Name, "'", "''") & "',[Label] = '" & Replace(NewKeysSet.Label, "'", "''") & "' WHERE [Id] = '" & Replace(NewKeysSet.ID, "'", "''") & "'"
					KeysSetsExecQuery(Query)
				End If
			End If
			NewKeysSet = Nothing
		Next

	End Sub

	Function KeysSetsExecQuery(ByVal sQuery As String) As Integer
		Dim NumRow As Integer = 0

		Try
			Using scc As New SqlCeConnection(KeysSetsDBConnectionString)
				If scc.State = ConnectionState.Closed Then scc.Open()

				Using sCommand As New SqlCeCommand(sQuery, scc)
					sCommand.CommandTimeout = 0
					NumRow = sCommand.ExecuteNonQuery
					sCommand.Dispose()
				End Using

				scc.Close()
				scc.Dispose()
			End Using

		Catch e As Exception
			Throw
		End Try

		' Returns rows affected; an error opening or running the statement is passed to the caller.
		Return NumRow
	End Function

	Function KeysSetsCountQuery(ByVal sQuery As String) As Integer
		Dim RVal As Integer = 0

		Try
			Using scc As New SqlCeConnection(KeysSetsDBConnectionString)
				If scc.State = ConnectionState.Closed Then scc.Open()

				Using sCommand = New SqlCeCommand(sQuery, scc)
					Using sdr As SqlCeDataReader = sCommand.ExecuteReader
						While sdr.Read() = True
							' Holds the Num of the last row read; if no rows come back, 0 is
							' returned.
							RVal = sdr("Num")
						End While
						sdr.Dispose()
					End Using
					sCommand.Dispose()
				End Using

				scc.Close()
				scc.Dispose()
			End Using

		Catch ex As Exception
			' Writes a fixed message to the console and rethrows the original exception unchanged.
			Console.WriteLine("Error in KeysSetsCountQuery")
			Throw
		End Try

		Return RVal
	End Function

End Module
