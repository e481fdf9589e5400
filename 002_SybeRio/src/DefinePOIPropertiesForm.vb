Public Class DefinePOIPropertiesForm

    Private mCurrentPOISet As POISet
    Private loading As Boolean
    Private mMeasurement As MeasurementBase
    Private _CurrentPOISetsObj As POISets

    Private Sub DefinePOIPropertiesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Only the reference passed in is kept; the constructor never assigns to the ByRef parameter,
    ''' so the caller's variable stays unchanged.
    ''' </summary>
    Public Sub New(ByRef CurrentPOISet As POISet, ByVal Measurement As MeasurementBase, Optional ByVal ShowAllItems As Boolean = True)
        MyBase.New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.mMeasurement = Measurement
        Me.mCurrentPOISet = CurrentPOISet
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Public Property CurrentPOISetsObj() As POISets
        Get
            Return Nothing
        End Get
        Set(ByVal value As POISets)
        End Set
    End Property

End Class
