' Stand-in for the host program's licence manager, written for this project: no licence is
' installed, so it grants nothing (no colors, no filters) and names no help file. It makes no key
' and has no way around the licence.

''' <summary>
''' What the licence grants the user.
''' </summary>
Public Class LicenseUserProperties

    ''' <summary>
    ''' The number of colors an adaptive color calibration may use: none without a licence.
    ''' </summary>
    Public ReadOnly Property NumColors As Integer = 0

    ''' <summary>
    ''' Whether filtered (ND) color patterns may be used: not without a licence.
    ''' </summary>
    Public ReadOnly Property FilterEnabled As Boolean = False

End Class

''' <summary>
''' The licensed product.
''' </summary>
Public Class LicenseProductInfo

    ''' <summary>
    ''' The product's help file: none without a licence.
    ''' </summary>
    Public ReadOnly Property HelpFileName As String = ""

End Class

''' <summary>
''' The host's licence manager; it always refuses.
''' </summary>
Public Class LicenseManager

    Public ReadOnly Property UserProperties As New LicenseUserProperties
    Public ReadOnly Property Productinfo As New LicenseProductInfo

End Class
