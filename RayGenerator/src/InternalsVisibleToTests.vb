' The xunit tests (tests/Tests.vbproj) reach RayGenerator's Friend members: they begin behind the licence
' check, at RayEngine.InitializeBase, and build source models with SourceModelClass's readers.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>
