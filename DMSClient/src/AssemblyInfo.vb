' Assembly information read by frmAbout (description, copyright) and by the status bar and user log (version).
<Assembly: System.Reflection.AssemblyTitle("DMSClient")>
<Assembly: System.Reflection.AssemblyDescription("DMS client: farms, fields, croppings and their records")>
<Assembly: System.Reflection.AssemblyProduct("DMS")>
<Assembly: System.Reflection.AssemblyCopyright("Copyright © 2026")>
<Assembly: System.Reflection.AssemblyVersion("1.0.0.0")>
<Assembly: System.Reflection.AssemblyFileVersion("1.0.0.0")>
