Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("Zenbevel")>
<Assembly: AssemblyDescription("Retail back office and point of sale")>
<Assembly: AssemblyCompany("")>
<Assembly: AssemblyProduct("Zenbevel")>
<Assembly: AssemblyCopyright("")>
<Assembly: AssemblyTrademark("")>

<Assembly: ComVisible(False)>

' The version is the last schema step the program carries (ModVersionScripts: funUpdateVersion6121);
' frmLogin compares Application.ProductVersion without its dots (6121) with Schema_Version.
<Assembly: AssemblyVersion("6.1.2.1")>
<Assembly: AssemblyFileVersion("6.1.2.1")>
