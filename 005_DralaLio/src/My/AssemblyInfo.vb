' The program's tests (tests/DralaLio.Tests) reach its forms' Friend members.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DralaLio.Tests")>
' The driver tests run Tag_Creator's own network code against each driver.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("RtuServer.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Profinet.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("HostLink.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("MpiServer.Tests")>
