' Stand-in for the .NET Framework's installutil.exe, the host that runs a library's installer classes.
' Mono's own installutil.exe (6.8) can't host them: it refuses /NAME=value parameters, gives the
' installers no Context, and runs Install for /u. This one does what the installers ask of their host:
'   mono InstallUtil.exe [/u] [/NAME=value ...] Setup.dll
' It makes each public <RunInstaller(True)> Installer of the assembly, hands it an InstallContext that
' holds the parameters (names without their leading "/" or "-") and "assemblypath", and runs Install and
' then Commit (Rollback when an Install throws), or Uninstall for /u. Mono's Installer base class raises
' no events, so the host calls the On... steps around each job itself, as Mono's installutil does.
Module InstallUtil

    Function Main(ByVal args As String()) As Integer
        Dim bUninstall As Boolean = False
        Dim sAssembly As String = ""
        Dim oContext As New Configuration.Install.InstallContext

        For Each sArg As String In args
            If sArg.StartsWith("/") Or sArg.StartsWith("-") Then
                Dim sName As String = sArg.Substring(1)
                If sName.ToLower = "u" Or sName.ToLower = "uninstall" Then
                    bUninstall = True
                ElseIf sName.Contains("=") Then
                    oContext.Parameters(sName.Substring(0, sName.IndexOf("="))) = sName.Substring(sName.IndexOf("=") + 1)
                Else
                    oContext.Parameters(sName) = "true"
                End If
            Else
                sAssembly = IO.Path.GetFullPath(sArg)
            End If
        Next
        If sAssembly = "" Then
            Console.WriteLine("Usage: mono InstallUtil.exe [/u] [/NAME=value ...] assembly.dll")
            Return 1
        End If
        oContext.Parameters("assemblypath") = sAssembly

        Dim lInstallers As New List(Of Configuration.Install.Installer)
        For Each t As Type In Reflection.Assembly.LoadFrom(sAssembly).GetExportedTypes()
            Dim aAttr As Object() = t.GetCustomAttributes(GetType(ComponentModel.RunInstallerAttribute), False)
            If t.IsSubclassOf(GetType(Configuration.Install.Installer)) AndAlso aAttr.Length > 0 AndAlso CType(aAttr(0), ComponentModel.RunInstallerAttribute).RunInstaller Then
                Dim oInst As Configuration.Install.Installer = CType(Activator.CreateInstance(t), Configuration.Install.Installer)
                oInst.Context = oContext
                lInstallers.Add(oInst)
            End If
        Next

        Dim dStates As New Dictionary(Of Configuration.Install.Installer, Hashtable)
        Try
            For Each oInst As Configuration.Install.Installer In lInstallers
                dStates(oInst) = New Hashtable
                If bUninstall Then
                    RunStep(oInst, "OnBeforeUninstall", dStates(oInst))
                    oInst.Uninstall(dStates(oInst))
                    RunStep(oInst, "OnAfterUninstall", dStates(oInst))
                    Console.WriteLine("Uninstalled: " & oInst.GetType.FullName)
                Else
                    RunStep(oInst, "OnBeforeInstall", dStates(oInst))
                    oInst.Install(dStates(oInst))
                    RunStep(oInst, "OnAfterInstall", dStates(oInst))
                    Console.WriteLine("Installed: " & oInst.GetType.FullName)
                End If
            Next
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            If bUninstall Then Return 1
            For Each oInst As Configuration.Install.Installer In dStates.Keys
                RunStep(oInst, "OnBeforeRollback", dStates(oInst))
                oInst.Rollback(dStates(oInst))
                RunStep(oInst, "OnAfterRollback", dStates(oInst))
                Console.WriteLine("Rolled back: " & oInst.GetType.FullName)
            Next
            Return 1
        End Try

        If Not bUninstall Then
            For Each oInst As Configuration.Install.Installer In lInstallers
                RunStep(oInst, "OnCommitting", dStates(oInst))
                oInst.Commit(dStates(oInst))
                RunStep(oInst, "OnCommitted", dStates(oInst))
                Console.WriteLine("Committed: " & oInst.GetType.FullName)
            Next
        End If
        Return 0
    End Function

    Private Sub RunStep(ByVal oInst As Configuration.Install.Installer, ByVal sStep As String, ByVal oState As IDictionary)
        Try
            GetType(Configuration.Install.Installer).GetMethod(sStep, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oInst, New Object() {oState})
        Catch ex As Reflection.TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

End Module
