' Declares a message form derived from MessageForm that callers reach through the shared instance
' returned by GetInstance; the constructor is private, so code outside the class cannot create one
' with New.
Imports MelroLia.UserControls
Imports MelroLia
Imports TelriLor.MeasurementDB

Namespace HDR
''' <summary>
''' Stores state information for a data calibration in process
''' </summary>
''' <remarks></remarks>
Public Class HDRMessageForm
    Inherits MessageForm

    ''' <summary>
    ''' The single shared instance that GetInstance hands back to every caller, whatever message
    ''' they pass.
    ''' </summary>
    Private Shared mSingleton As HDRMessageForm
    Private Shared mMu As New Threading.Mutex

    Public Shared Function GetInstance(ByVal msgObj As IMessage) As HDRMessageForm

        Return mSingleton
    End Function

    Public Shared Sub DeleteInstance()

    End Sub


    Private Sub HDRMessageForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub HDRMessageForm_ProgressChanged(ByVal sender As Object, ByVal e As ProgressEventArgs)

    End Sub
    Private Sub New(ByVal msgObj As IMessage)
    End Sub
End Class
End Namespace
