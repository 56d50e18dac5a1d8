Imports System.Reflection

<Assembly: AssemblyTitle("ANSI-Editor")>
<Assembly: AssemblyProduct("ANSI-Editor")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
