' The test project (001_ElreVex/tests) calls the program's Friend module Main and its forms' Friend members.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ElreVex.Tests")>
