' The test project (ElreVex/tests) calls the program's Friend module Main and its forms' Friend members.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ElreVex.Tests")>

' The version a new Visual Basic project carries; the idle updater updates only from a major version other than 0.
<Assembly: System.Reflection.AssemblyVersion("1.0.0.0")>
<Assembly: System.Reflection.AssemblyFileVersion("1.0.0.0")>
