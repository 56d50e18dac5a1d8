Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("ANSI-Viewer")>
<Assembly: AssemblyDescription("ANSI art viewer")>
<Assembly: AssemblyProduct("ANSI-Viewer")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
