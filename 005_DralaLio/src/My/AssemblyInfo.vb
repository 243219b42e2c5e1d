' The program's tests (tests/DralaLio.Tests) reach its forms' Friend members.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DralaLio.Tests")>
