Imports System.Reflection
Imports System.Runtime.InteropServices

' General information about the program assembly. My.Application.Info.Title, used in the
' window titles and message boxes, is read from AssemblyTitle.
<Assembly: AssemblyTitle("CaldaTix")>
<Assembly: AssemblyDescription("")>
<Assembly: AssemblyProduct("CaldaTix")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>

' The test assembly reaches the program's Friend members (InitializeApp, the menu items).
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("CaldaTix.Tests")>
