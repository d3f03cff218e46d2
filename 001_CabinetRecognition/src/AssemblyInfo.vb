' The test project reaches the modules (Settings, SupportFunctions), which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CabinetRecognition.Tests")>
