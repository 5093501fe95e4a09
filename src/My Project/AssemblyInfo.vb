Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("ObveZo")>
<Assembly: AssemblyProduct("ObveZo")>
<Assembly: AssemblyCopyright("Copyright © Allerex")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("5.2.7.1")>
<Assembly: AssemblyFileVersion("5.2.7.1")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ObveZo.Tests")>
