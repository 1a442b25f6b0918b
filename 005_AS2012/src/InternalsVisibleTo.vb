' The tests reach the program's Friend members (ASA_Data, ASA_Paths, ...).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AS2012.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AS2012.Panels.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AS2012.Engine.Tests")>
