#Region " Enumerations "

''' <summary>
''' This enumeration is used to specify whether or not 
''' the calibration just involves taking data off the standard
''' reference without a color calibration source (ie. with the 
''' calibration lamp), or whether is also involves taking 
''' data off another source (like the NTSC source.)
''' </summary>
Friend Enum CalibrationMethodType
    ''' <summary>
    ''' Being first, this member is 0, so an unassigned CalibrationMethodType value reads as
    ''' this.
    ''' </summary>
    NoCalibrationSource
    CalibrationSource
End Enum

#End Region
