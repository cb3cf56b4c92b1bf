' The test project reaches the updater's settings modules, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Update.Tests")>
