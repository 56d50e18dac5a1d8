' Declares shared enums for tri-state answers, overwrite policy, write results, rotation origins
' and warp effects, plus an image-writer interface.
Option Strict On
Option Explicit On

''' <summary>
''' No is 0 and Yes is 1, while the default state sits apart at -1.
''' </summary>
Public Enum eYesNoDefault
  [Default] = -1
  Yes = 1
  No = 0
End Enum
Public Enum eYesNoUnknown
  Unknown = -1
  Yes = 1
  No = 0
End Enum
''' <summary>
''' How to react on "Output File Exist"
''' </summary>
Public Enum eOverwrite
  ''' <summary>
  ''' Values are implicit, running from Overwrite at 0 to Auto_Rename_Existing_File at 4.
  ''' </summary>
  Overwrite
  Skip
  Auto_Rename_New_File
  Ask
  Auto_Rename_Existing_File
End Enum
''' <summary>
''' Result From WriteToFile
''' </summary>
Public Enum eWriteFileReturnCodes
  ''' <summary>
  ''' Only the error code is negative. From 0 the values rise by one each, so the force-overwrite
  ''' code is 1 and Auto_Rename_Existing_File's code is 7.
  ''' </summary>
  Error_Writing_Output_File = -4
  Output_Written_did_not_exist = 0
  Output_Written_Existing_Overwritten_Force_Overwrite_Enabled
  Output_Written_Existing_Overwritten_eOverwrite_Overwrite
  Output_Skipped_No_Output_eOverwrite_Skip
  Output_Written_Existing_Overwritten_eOverwrite_Ask_Result_Overrite
  Output_Skipped_No_Output_eOverwrite_Ask_Result_Skip
  Output_Written_Different_File_Name_eOverwrite_Auto_Rename_New_File
  Output_Written_Existing_File_Renamed_eOverwrite_Auto_Rename_Existing_File
End Enum

  Public Enum enumRotateOrigin
    CENTER
    X1
    X2
    Y1
    Y2
  End Enum

  ''' <summary>
  ''' Inherits IDisposable, so a writer can be disposed once its frames are added.
  ''' </summary>
  Public Interface IImageWriter
    Inherits IDisposable
    Sub AddFrame(ByVal frame As Bitmap)
  End Interface

  Public Enum WarpOperations
    opIdentity

    ' Specialized Warping Effects
    opFishEye
    opTwist
    opWave
    opSmallTop
    opWiggles
    opDoubleWave
  End Enum
