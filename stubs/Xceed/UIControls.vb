' Stand-in for the Xceed Chart charting component (namespace Xceed.Chart.UIControls), written for this
' project: the data source type a designer file assigns. It holds nothing.
Option Strict On

Namespace Xceed.Chart.UIControls

    Public Class XSectionDataSourceEx
    End Class

End Namespace
