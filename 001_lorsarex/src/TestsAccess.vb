' The tests (tests/Tests.vbproj) reach the program's modules, as the program's own start does.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("lorsarex.Tests")>
