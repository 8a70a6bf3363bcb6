Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("MultiDEC")>
<Assembly: AssemblyDescription("Chiffrage d'échafaudages")>
<Assembly: AssemblyCompany("MultiDEC")>
<Assembly: AssemblyProduct("MultiDEC")>
<Assembly: AssemblyCopyright("Copyright © 2026")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("3.0.0.0")>
<Assembly: AssemblyFileVersion("3.0.0.0")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("MultiDEC.Tests")>
