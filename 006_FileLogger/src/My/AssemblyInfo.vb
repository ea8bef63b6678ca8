Imports System.Reflection

' What the about box shows and the version checks read.
<Assembly: AssemblyTitle("FileLogger")>
<Assembly: AssemblyDescription("Dateien und Ordner synchronisieren, spiegeln und per FTP übertragen")>
<Assembly: AssemblyCompany("Dallemex")>
<Assembly: AssemblyProduct("FileLogger")>
<Assembly: AssemblyCopyright("Copyright © Dallemex")>
<Assembly: AssemblyVersion("3.0.0.0")>
<Assembly: AssemblyFileVersion("3.0.0.0")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Tests")>
