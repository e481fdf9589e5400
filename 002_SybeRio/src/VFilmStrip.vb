' Declares a film-strip control that raises ImageClicked and ImageDoubleClicked with those
' argument types, plus a plain ReloadRequested, and holds index, moving-flag and measurement
' fields.
Option Explicit On
Option Strict On

Imports SybeRio.Utilities

Public Class VFilmStrip

    ' Control that displays a list of images in a film strip.

    ' *********************************************************************
    '  Private
    ' *********************************************************************

    ' Events.

    Public Event ImageClicked As EventHandler(Of ImageClickedEventArgs)
    Public Event ImageDoubleClicked As EventHandler(Of ImageDoubleClickedEventArgs)
    Public Event ReloadRequested As EventHandler

    ' Other.

    Private mFirstIndex As Integer
    Private mSelectedIndex As Integer
    Private mMoving As Boolean

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these timers, and assigning a new timer moves those
    ''' handlers to it.
    ''' </summary>
    Private WithEvents FilmStripTimer1 As System.Windows.Forms.Timer
    Private WithEvents FilmStripTimer2 As System.Windows.Forms.Timer

    Private mSelectedMeasurementID As Integer

End Class
