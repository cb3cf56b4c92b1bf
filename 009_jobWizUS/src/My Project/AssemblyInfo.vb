' The test project reaches the wizard's modules and forms, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("jobWizUS.Tests")>
