' Gathers program-wide constants: status codes, pixel and gray limits, angle conversion factors,
' compression and application type codes, vector and filter indices, a graph-type enumeration and
' small point and rectangle structures. It holds no methods, and res and Resl are public fields
' that any caller can change.
Option Strict Off
Option Explicit On
Imports System

Public Module ValleRex
    Friend HelpFile As String = "SybeRioHelp.chm"
    Friend UsePrefix As Boolean = False

#Region "Definitions and Declarations"
    Public Const RISUCCESS As Short = 0
    Public Const RIFAILED As Short = -1
    Public Const RICANCELED As Short = -9999

    Public Const MAXPELVALUE As Single = 65535.0#

    Public Const MaxFilterPosition As Short = 6

    Public res As Short
    Public Resl As Integer

    Public Const PI As Single = 3.1415927!
    ''' <summary>
    ''' PIRADS and RTOD are the same factor, 180/PI; e.g. 1.5708 radians times it gives about 90
    ''' degrees, and DTOR goes the other way. Because PI is a Single, these factors carry only
    ''' Single precision.
    ''' </summary>
    Public Const PIRADS = 180 / PI
    Public Const DTOR = PI / 180
    Public Const RTOD = 180 / PI

    ' Raw Array Compression types
    Public Const RI_COMPRESSTYPE_CMP As Short = 1
    Public Const RI_COMPRESSTYPE_ZIP As Short = 2
    Public Const RI_COMPRESSTYPE_ZIPSORTED As Short = 3

    Public Const RI_COMPRESSTYPE_JTIF12 As Short = 4
    Public Const RI_COMPRESSTYPE_JTIF16 As Short = 5


    Public Const RI_MAXGRAYVALUE As Integer = 65535

    Public Const RI_DETECTOR_MAX_SIZE As Short = 50

    ''' <summary>
    ''' These are zero-based component indices into an x, y, z vector, whereas the FILTER_ codes
    ''' below start at 1 and put Y before X.
    ''' </summary>
    Public Const VX = 0
    Public Const VY = 1
    Public Const VZ = 2

    Public Const FILTER_Y As Short = 1
    Public Const FILTER_X As Short = 2
    Public Const FILTER_Z As Short = 3

    ' Application types
    Public Const RIAPP_PROMETRIC As Short = 1
    Public Const RIAPP_PROSCAN As Short = 2
    Public Const RIAPP_PROSOURCE As Short = 3
    Public Const RIAPP_ZELUM As Short = 4
    Public Const RIAPP_PM_FPMS As Short = 5
    Public Const RIAPP_PM_GONI As Short = 6


    Public Enum RadarGraphTypes As Integer
        Radar_Luminance = 1
        Radar_Intensity = 2
        ''' <summary>
        ''' Members after this one count on automatically from 2, so Radar_CIE_x is 3 and
        ''' Radar_Contrast is 16.
        ''' </summary>
        Radar_CIE_x
        Radar_CIE_y
        Radar_CIE_u
        Radar_CIE_v
        Radar_uv
        Radar_CCT
        Radar_CLD
        Radar_TrueColor
        Radar_Brightness_Uniformity
        Radar_Max_Color_Difference
        Radar_X
        Radar_Y
        Radar_Z
        Radar_Contrast
    End Enum

    ' Define User-Defined Types (UDT)
    Public Structure tPoint
        Dim x, Y As Short
    End Structure
    Public Structure sPoint
        Dim x, Y As Single
    End Structure
    Public Structure sRect
        Dim BegX, BegY, EndX, EndY As Single
    End Structure
    Public Structure fRECT
        Dim left_Renamed, top, Right_Renamed, Bottom As Single
    End Structure


#End Region

End Module
