' Bundles four Target objects for red, green and blue plus a white one, with a module-average
' CIEColor for each, six cloud-extreme CIEColors, three Boolean flags and an array of CIEColors.
' The class holds no logic: every member is a plain read/write property over its field, with no
' checks. Only the four targets are set by the constructor. Every other reference reads Nothing
' and every flag reads False until a caller assigns it.
#Region "Imports"
Imports System
Imports System.Drawing
#End Region
Public Class RGBTargetList
#Region "Class Variables"
    ''' <summary>
    ''' Each Target field is paired with an average CIEColor field of the same colour, and the
    ''' constructor fills only the Target half of each pair.
    ''' </summary>
    Private _RedTarget As Target
    Private _RedModuleAvg As CIEColor
    Private _GrnTarget As Target
    Private _GrnModuleAvg As CIEColor
    Private _BluTarget As Target
    Private _BluModuleAvg As CIEColor
    Private _WhtTarget As Target
    Private _WhtModuleAvg As CIEColor
    ''' <summary>
    ''' Both flags and AllowTargetDrag start False, because Boolean fields default to False and the
    ''' constructor does not touch them.
    ''' </summary>
    Private _DrawModuleAvg As Boolean
    Private _DrawCloudExtremeLines As Boolean
    ''' <summary>
    ''' There are six fields, one for every ordered pair of two different colours among red, green
    ''' and blue, named by the first colour and then the second. None is set here, so reading one
    ''' before it is assigned returns Nothing.
    ''' </summary>
    Private _RedColorCloudExtremeGrn As CIEColor
    Private _RedColorCloudExtremeBlu As CIEColor
    Private _GrnColorCloudExtremeRed As CIEColor
    Private _GrnColorCloudExtremeBlu As CIEColor
    Private _BluColorCloudExtremeRed As CIEColor
    Private _BluColorCloudExtremeGrn As CIEColor
    Private _AllowTargetDrag As Boolean
    ''' <summary>
    ''' Starts as Nothing, not as an empty array, so a caller must check for Nothing before taking
    ''' its Length.
    ''' </summary>
    Private _SecondModuleCIEColorArray() As CIEColor
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Stores the four references without copying or checking them. A Nothing argument is kept as
    ''' Nothing, and later changes to a passed Target, such as to its DeltaUVModule, are seen
    ''' through the matching property.
    ''' </summary>
    Public Sub New(ByVal TargetRed As Target, _
            ByVal TargetGrn As Target, _
            ByVal TargetBlu As Target, _
            ByVal TargetWht As Target)
        _RedTarget = TargetRed
        _GrnTarget = TargetGrn
        _BluTarget = TargetBlu
        _WhtTarget = TargetWht
    End Sub
#End Region
#Region "Properties"
    Public Property RedTarget() As Target
        Get
            Return _RedTarget
        End Get
        Set(ByVal Value As Target)
            _RedTarget = Value
        End Set
    End Property

    Public Property RedModuleAvg() As CIEColor
        Get
            Return _RedModuleAvg
        End Get
        Set(ByVal Value As CIEColor)
            _RedModuleAvg = Value
        End Set
    End Property

    Public Property GrnTarget() As Target
        Get
            Return _GrnTarget
        End Get
        Set(ByVal Value As Target)
            _GrnTarget = Value
        End Set
    End Property

    Public Property GrnModuleAvg() As CIEColor
        Get
            Return _GrnModuleAvg
        End Get
        Set(ByVal Value As CIEColor)
            _GrnModuleAvg = Value
        End Set
    End Property

    Public Property BluTarget() As Target
        Get
            Return _BluTarget
        End Get
        Set(ByVal Value As Target)
            _BluTarget = Value
        End Set
    End Property

    Public Property BluModuleAvg() As CIEColor
        Get
            Return _BluModuleAvg
        End Get
        Set(ByVal Value As CIEColor)
            _BluModuleAvg = Value
        End Set
    End Property

    Public Property WhtTarget() As Target
        Get
            Return _WhtTarget
        End Get
        Set(ByVal Value As Target)
            _WhtTarget = Value
        End Set
    End Property

    Public Property WhtModuleAvg() As CIEColor
        Get
            Return _WhtModuleAvg
        End Get
        Set(ByVal Value As CIEColor)
            _WhtModuleAvg = Value
        End Set
    End Property

    Public Property DrawModuleAvg() As Boolean
        Get
            Return _DrawModuleAvg
        End Get
        Set(ByVal Value As Boolean)
            _DrawModuleAvg = Value
        End Set
    End Property

    Public Property DrawCloudExtremeLines() As Boolean
        Get
            Return _DrawCloudExtremeLines
        End Get
        Set(ByVal Value As Boolean)
            _DrawCloudExtremeLines = Value
        End Set
    End Property

    Public Property RedColorCloudExtremeGrn() As CIEColor
        Get
            Return _RedColorCloudExtremeGrn
        End Get
        Set(ByVal Value As CIEColor)
            _RedColorCloudExtremeGrn = Value
        End Set
    End Property

    Public Property RedColorCloudExtremeBlu() As CIEColor
        Get
            Return _RedColorCloudExtremeBlu
        End Get
        Set(ByVal Value As CIEColor)
            _RedColorCloudExtremeBlu = Value
        End Set
    End Property

    Public Property GrnColorCloudExtremeRed() As CIEColor
        Get
            Return _GrnColorCloudExtremeRed
        End Get
        Set(ByVal Value As CIEColor)
            _GrnColorCloudExtremeRed = Value
        End Set
    End Property

    Public Property GrnColorCloudExtremeBlu() As CIEColor
        Get
            Return _GrnColorCloudExtremeBlu
        End Get
        Set(ByVal Value As CIEColor)
            _GrnColorCloudExtremeBlu = Value
        End Set
    End Property

    Public Property BluColorCloudExtremeRed() As CIEColor
        Get
            Return _BluColorCloudExtremeRed
        End Get
        Set(ByVal Value As CIEColor)
            _BluColorCloudExtremeRed = Value
        End Set
    End Property

    Public Property BluColorCloudExtremeGrn() As CIEColor
        Get
            Return _BluColorCloudExtremeGrn
        End Get
        Set(ByVal Value As CIEColor)
            _BluColorCloudExtremeGrn = Value
        End Set
    End Property


    Public Property AllowTargetDrag() As Boolean
        Get
            Return _AllowTargetDrag
        End Get
        Set(ByVal Value As Boolean)
            _AllowTargetDrag = Value
        End Set
    End Property


    ''' <summary>
    ''' The getter returns the stored array itself, so a caller who changes an element changes what
    ''' every later reader of this property sees.
    ''' </summary>
    Public Property SecondModuleCIEColorArray() As CIEColor()
        Get
            Return _SecondModuleCIEColorArray
        End Get
        Set(ByVal Value() As CIEColor)
            _SecondModuleCIEColorArray = Value
        End Set
    End Property
#End Region

End Class
