' The xunit tests (tests/Tests.vbproj) reach TelriLor's Friend classes, e.g. the lens distortion
' maths and the calibration database helpers.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>
