' Stand-in for the VB6 compatibility library: its version is set above the framework's
' reference assembly of the same name (10.0.0.0), so that the build's conflict resolution
' keeps this one for the callers.
<Assembly: System.Reflection.AssemblyVersion("10.0.1.0")>
<Assembly: System.Reflection.AssemblyTitle("Microsoft.VisualBasic.Compatibility (stand-in)")>
