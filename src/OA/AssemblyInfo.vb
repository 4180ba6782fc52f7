Imports System
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("OA")> 
<Assembly: AssemblyDescription("Online Associate")> 
<Assembly: AssemblyCompany("TelmeVio")> 
<Assembly: AssemblyProduct("Associate")> 
<Assembly: AssemblyCopyright("Galdetor")> 
<Assembly: AssemblyTrademark("")> 
<Assembly: CLSCompliant(True)> 
<Assembly: ComVisible(False)> 
<Assembly: Guid("563C5851-06FE-4054-8E38-B8F3F87AE745")> 

<Assembly: AssemblyVersion("1.0.2571.*")> 
