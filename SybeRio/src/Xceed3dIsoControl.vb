' Wraps one Xceed chart control in a user control so that a form can host it as a single
' component. Every property reads from and writes through to that inner chart, so the wrapper
' keeps no state of its own. The ChartControl property hands out the inner chart itself for
' anything not forwarded.
Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Public Class Xceed3dIsoControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitializeComponent runs before any member can be used, since each one goes through the
    ''' inner chart control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
#Region " Properties "
    Public Property Charts() As ChartCollection
        Get
            Return IsoPlotChartControl.Charts
        End Get
        Set(ByVal value As ChartCollection)
            IsoPlotChartControl.Charts = value
        End Set
    End Property

    Public Property InteractivityOperations() As InteractivityOperationsCollection
        Get
            Return IsoPlotChartControl.InteractivityOperations
        End Get
        Set(ByVal value As InteractivityOperationsCollection)
            IsoPlotChartControl.InteractivityOperations = value
        End Set
    End Property

    ''' <summary>
    ''' Redraws only the inner chart; MyBase.Refresh is not called here.
    ''' </summary>
    Public Overrides Sub Refresh()
        IsoPlotChartControl.Refresh()
    End Sub
    Public Property Labels() As ChartLabelCollection
        Get
            Return IsoPlotChartControl.Labels
        End Get
        Set(ByVal value As ChartLabelCollection)
            IsoPlotChartControl.Labels = value
        End Set
    End Property
    Public Property Settings() As Settings
        Get
            Return IsoPlotChartControl.Settings
        End Get
        Set(ByVal value As Settings)
            IsoPlotChartControl.Settings = value
        End Set
    End Property
    Public Property Background() As Background
        Get
            Return IsoPlotChartControl.Background
        End Get
        Set(ByVal value As Background)
            IsoPlotChartControl.Background = value
        End Set
    End Property
    Public Property Legends() As LegendCollection
        Get
            Return IsoPlotChartControl.Legends
        End Get
        Set(ByVal value As LegendCollection)
            IsoPlotChartControl.Legends = value
        End Set
    End Property
    ''' <summary>
    ''' Callers use this to reach chart members that the properties above do not forward.
    ''' </summary>
    Public ReadOnly Property ChartControl() As Xceed.Chart.ChartControl
        Get
            Return IsoPlotChartControl
        End Get
    End Property
#End Region
End Class
