<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("UsAndThem.Tests")>
