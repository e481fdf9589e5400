' User control that wraps an Xceed chart control, XSectionChartControl, and exposes that control's
' chart collection, interactivity operations and labels as pass-through properties, while also
' forwarding Refresh to it.
Option Explicit On
Option Strict On
Imports Xceed.Chart.Core

Partial Friend Class XceedXSectionControl
    Inherits System.Windows.Forms.UserControl

#Region "XceedXSectionControl:ChartCollection"

    Public Property Charts() As ChartCollection
        Get
            Return XSectionChartControl.Charts
        End Get
        Set(ByVal value As ChartCollection)
            XSectionChartControl.Charts = value
        End Set
    End Property

    'Chart Collections Property
    Public Property InteractivityOperations() As InteractivityOperationsCollection
        Get
            Return XSectionChartControl.InteractivityOperations
        End Get
        Set(ByVal value As InteractivityOperationsCollection)
            XSectionChartControl.InteractivityOperations = value
        End Set
    End Property

#End Region

#Region "XceedXSectionControl:ChartRefresh"

    ''' <summary>
    ''' Only the inner chart is refreshed, because this override does not call MyBase.Refresh and so
    ''' does not redraw the wrapper control itself.
    ''' </summary>
    Public Overrides Sub Refresh()
        XSectionChartControl.Refresh()
    End Sub

#End Region

#Region "XceedXSectionControl:Chart Labels"

    Public Property Labels() As Xceed.Chart.Standard.ChartLabelCollection
        Get
            Return XSectionChartControl.Labels
        End Get
        Set(ByVal value As Xceed.Chart.Standard.ChartLabelCollection)
            XSectionChartControl.Labels = value
        End Set
    End Property

#End Region

End Class
