Imports System.Reflection
Imports System.Runtime.InteropServices
' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes
<Assembly: AssemblyTitle("BelroZo PDF24 Plugin")>
<Assembly: AssemblyDescription("BelroZo Add-In für Outlook und Word")>
<Assembly: AssemblyCompany("CyraVik AG")>
<Assembly: AssemblyProduct("RaldaRia")>
<Assembly: AssemblyCopyright("Copyright © 2012-2024, CyraVik AG")>
<Assembly: AssemblyTrademark("")>
<Assembly: AssemblyCulture("")>
' Setting ComVisible to false makes the types in this assembly not visible 
' to COM components.  If you need to access a type in this assembly from 
' COM, set the ComVisible attribute to true on that type.
<Assembly: ComVisible(True)>

<Assembly: AssemblyVersion("2024.2.0.0")>
<Assembly: AssemblyFileVersion("2024.2.0.0")>
