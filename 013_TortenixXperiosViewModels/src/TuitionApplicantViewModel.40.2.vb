Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Zendevio.Models
Imports System.ComponentModel

Partial Public Class TuitionApplicantViewModel

#Region "Public Control Status Members & Methods - TeacherID_TravelBase_Visible"

#Region "TeacherID_TravelBase_Visible"


#End Region

#End Region

#Region "TeacherID_Area Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_Area"

    ''' <summary>
    ''' Returns Label Name *TableName:[Area] *PropertyName:TeacherID_Area
    ''' </summary>

#Region "TeacherID_Area_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_Area_Visible"
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_Faculty Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_Faculty"

    ''' <summary>
    ''' Returns Label Name *TableName:[Faculty] *PropertyName:TeacherID_Faculty
    ''' </summary>

#Region "TeacherID_Faculty_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_Faculty_Visible"
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_LineManager Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_LineManager"

    ''' <summary>
    ''' Returns Label Name *TableName:[LineManager] *PropertyName:TeacherID_LineManager
    ''' </summary>

#Region "TeacherID_LineManager_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_LineManager_Visible"
#End Region

#End Region ' End FK Control Status

#Region "TeacherID_VisionModerator Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_VisionModerator"

    ''' <summary>
    ''' Returns Label Name *TableName:[VisionModerator] *PropertyName:TeacherID_VisionModerator
    ''' </summary>

#Region "TeacherID_VisionModerator_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		Return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_VisionModerator_Visible"
#End Region

#End Region ' End Boolean Control Status

#Region "TeacherID_VisionAdministrator Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_VisionAdministrator"

    ''' <summary>
    ''' Returns Label Name *TableName:[VisionAdministrator] *PropertyName:TeacherID_VisionAdministrator
    ''' </summary>

#Region "TeacherID_VisionAdministrator_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		Return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_VisionAdministrator_Visible"
#End Region

#End Region ' End Boolean Control Status

#Region "TeacherID_DBSCheck Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheck"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSCheck] *PropertyName:TeacherID_DBSCheck
    ''' </summary>

#Region "TeacherID_DBSCheck_Formatted"
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheck] *PropertyName:TeacherID_DBSCheck
    ''' </summary>

#Region "TeacherID_DBSCheck_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheck_Visible"
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSCheckSubmit Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheckSubmit"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSCheckSubmit] *PropertyName:TeacherID_DBSCheckSubmit
    ''' </summary>

#Region "TeacherID_DBSCheckSubmit_Formatted"
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheckSubmit] *PropertyName:TeacherID_DBSCheckSubmit
    ''' </summary>

#Region "TeacherID_DBSCheckSubmit_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheckSubmit_Visible"
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSCheckRef Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheckRef"

    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheckRef] *PropertyName:TeacherID_DBSCheckRef
    ''' </summary>

#Region "TeacherID_DBSCheckRef_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheckRef_Visible"
#End Region

#End Region ' End String Control Status

#Region "TeacherID_DBSFormSentToContactDate Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSFormSentToContactDate"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSFormSentToContactDate] *PropertyName:TeacherID_DBSFormSentToContactDate
    ''' </summary>

#Region "TeacherID_DBSFormSentToContactDate_Formatted"
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSFormSentToContactDate] *PropertyName:TeacherID_DBSFormSentToContactDate
    ''' </summary>

#Region "TeacherID_DBSFormSentToContactDate_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSFormSentToContactDate_Visible"
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSFormReturnedFromContactDate Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSFormReturnedFromContactDate"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[DBSFormReturnedFromContactDate] *PropertyName:TeacherID_DBSFormReturnedFromContactDate
    ''' </summary>

#Region "TeacherID_DBSFormReturnedFromContactDate_Formatted"
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[DBSFormReturnedFromContactDate] *PropertyName:TeacherID_DBSFormReturnedFromContactDate
    ''' </summary>

#Region "TeacherID_DBSFormReturnedFromContactDate_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSFormReturnedFromContactDate_Visible"
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_DBSCheckNotes Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_DBSCheckNotes"

    ''' <summary>
    ''' Returns Label Name *TableName:[DBSCheckNotes] *PropertyName:TeacherID_DBSCheckNotes
    ''' </summary>

#Region "TeacherID_DBSCheckNotes_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_DBSCheckNotes_Visible"
#End Region

#End Region ' End String Control Status


#Region "TeacherID_SafeguardingTraining Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_SafeguardingTraining"

    ''' <summary>
    ''' Returns Formatted Value *TableName:[SafeguardingTraining] *PropertyName:TeacherID_SafeguardingTraining
    ''' </summary>

#Region "TeacherID_SafeguardingTraining_Formatted"
#End Region


    ''' <summary>
    ''' Returns Label Name *TableName:[SafeguardingTraining] *PropertyName:TeacherID_SafeguardingTraining
    ''' </summary>

#Region "TeacherID_SafeguardingTraining_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_SafeguardingTraining_Visible"
#End Region

#End Region ' End Date Control Status

#Region "TeacherID_NINumber Member"


#End Region

#Region "Public Control Status Members & Methods - TeacherID_NINumber"

    ''' <summary>
    ''' Returns Label Name *TableName:[NINumber] *PropertyName:TeacherID_NINumber
    ''' </summary>

#Region "TeacherID_NINumber_Label"
#End Region

    '** Control Visibility **
    'If no user code then check v_tortenix.IDCheckVisibilityEnum:
    '	Case Invisible
    '		Return False
    '	Case Visible
    '		Return True
    '	Case Normal
    '		If View Mode then, check if the field has value, if so return True else return False
    '		If Edit Mode then return True
    '	Case Else (If Not found)
    '		Return False
#Region "TeacherID_NINumber_Visible"
#End Region

#End Region ' End String Control Status

End Class
