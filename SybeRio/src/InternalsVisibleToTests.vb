' The xunit tests (tests/Tests.vbproj) reach SybeRio's Friend analysis classes, e.g. XSection.*.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>
