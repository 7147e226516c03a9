Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("")> 
<Assembly: AssemblyDescription("")> 
<Assembly: AssemblyCompany("")> 
<Assembly: AssemblyProduct("MidaDex Barcode Label Software Pro")> 
<Assembly: AssemblyCopyright("Copyright (c) MidaDex.com, Inc.")> 
<Assembly: AssemblyTrademark("")> 
<Assembly: CLSCompliant(True)> 
'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("165F35C7-1B93-41C9-85DE-FF4E83A5FC9F")> 

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version 
'      Build Number
'      Revision
'
' You can specify all the values or you can default the Revision and Build Numbers 
' by using the '*' as shown below:

<Assembly: AssemblyVersion("2.0.8154.13585")> 
<Assembly: AssemblyFileVersion("2.0.8154.13585")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("MidaDex.Tests")>
