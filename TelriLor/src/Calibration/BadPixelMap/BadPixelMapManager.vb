' Fills Windows Forms combo boxes and grid combo columns with a fixed list of four pixel
' classifications. It also exposes a shared bad-pixel list that reads and writes straight through
' to Instrument.BadPixels. Each LoadBadPixelMapComboBox overload binds a fresh array from
' GetPixelModes, storing Type and showing Mode. The class keeps no state of its own and has only a
' private constructor.
Imports MelroLia.BadPixelMap
Imports MelroLia
Imports SybeRio

Namespace Calibration.BadPixelMap

    Public Class BadPixelMapManager

#Region "Declarations"

        ''' <summary>
        ''' There is no backing field, so any assignment here replaces Instrument.BadPixels for
        ''' every reader of that property.
        ''' </summary>
        Public Shared Property BadPixels() As List(Of BadPixelInfo)
            Get
                Return Instrument.BadPixels
            End Get
            Set(ByVal value As List(Of BadPixelInfo))
                Instrument.BadPixels = value
            End Set
        End Property

#End Region

#Region "Public Method"
        'This subroutine filled the data grid view combobox column with the standar pixel mode
        Public Shared Sub LoadBadPixelMapComboBox(ByVal dataGridViewComboBoxColumn As DataGridViewComboBoxColumn)
            Dim PixelMode() As PixelMode
            PixelMode = GetPixelModes()
            With dataGridViewComboBoxColumn
                .DataSource = PixelMode
                ' These strings name PixelMode properties; renaming those properties without
                ' updating the strings breaks binding at run time.
                .ValueMember = "Type"
                .DisplayMember = "Mode"
            End With
        End Sub

        'This subroutine filled the combobox with the standar pixel modes
        Public Shared Sub LoadBadPixelMapComboBox(ByVal comboBox As ComboBox)
            Dim PixelMode() As PixelMode
            PixelMode = GetPixelModes()
            With comboBox
                .DataSource = PixelMode
                .ValueMember = "Type"
                .DisplayMember = "Mode"
            End With
        End Sub

#End Region

#Region "Help Method"
        'This function gets the standar pixel mode
        Private Shared Function GetPixelModes() As PixelMode()
            ' The drop-down order follows this array rather than Type. Type is a String property,
            ' so the selected value comes back as text, such as "3" for Good.
            Return (New PixelMode() {
                            New PixelMode() With {.Type = 3, .Mode = "Good"},
                            New PixelMode() With {.Type = 2, .Mode = "Sensitive"},
                            New PixelMode() With {.Type = 1, .Mode = "Noisy"},
                            New PixelMode() With {.Type = 4, .Mode = "Hidden"}
                        })
        End Function

    Private Sub New()
    End Sub

        ''' <summary>
        ''' The class is private, but binding still reads its public properties by name.
        ''' </summary>
        Private Class PixelMode
            Public Property Type() As String
                Get
                    Return mType
                End Get
                Set(value As String)
                    mType = Value
                End Set
            End Property
            Private mType As String

            Public Property Mode() As String
                Get
                    Return mMode
                End Get
                Set(value As String)
                    mMode = Value
                End Set
            End Property
            Private mMode As String
        End Class
#End Region

    End Class

End Namespace
