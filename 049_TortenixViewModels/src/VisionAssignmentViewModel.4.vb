' Exposes read-only fields of the teacher record linked to a vision assignment, reached through
' TeacherID_TeacherLK, so they can be shown beside the assignment. Most fields come as a group of
' properties. A value property reads through the lookup with null propagation. A _Label property
' asks UserGetLabelDsc first and otherwise falls back to EnsembleViewModel.GetTextString. A
' _Visible property combines UserCodeCheckVisibility with the current ViewMode. Date fields add a
' _Formatted property, which tries UserGetFormattedValue and otherwise renders dd-MMM-yy in the
' current UI culture. Nothing is cached, so every getter recomputes from TeacherID_TeacherLK and
' follows whichever teacher the lookup holds at that moment.
Imports System.ComponentModel.DataAnnotations
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class VisionAssignmentViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Properties  - Model "

#Region " Joined Property TeacherID_TeacherLK "

  ''' <summary>
  ''' Caption for the qualified-teacher field. UserGetLabelDsc is tried with the prefixed key
  ''' TeacherID_QualifiedTeacher. Only when it returns False does GetTextString look up the bare key
  ''' QualifiedTeacher, with the default caption as its second argument. Text meant for
  ''' UserGetLabelDsc therefore needs the prefixed key, while GetTextString is searched by the
  ''' unprefixed one.
  ''' </summary>
  Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
    Get
      ' Starts as an empty string, so the label is "" rather than Nothing if UserGetLabelDsc
      ' reports True without assigning a value.
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", ret) Then
        ret = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the qualified-teacher field. In the VisibleNotNull branch here, both ViewMode
  ''' cases fall out of the inner Select without returning. VisibleNotNull therefore gives True in
  ''' every mode, and no value is tested.
  ''' </summary>
  Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
    Get
      ' UserCodeCheckVisibility maps the field key to a CheckVisibilityEnum. NeverVisible and
      ' AlwaysVisible return at once. VisibleNotNull reaches the final Return True unless an inner
      ' case returns first.
      Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
            Case Else
          End Select
        ' Any CheckVisibilityEnum value not named above hides the field, so an unmatched setting
        ' defaults to hidden.
        Case Else
          Return False
      End Select
      ' Only the VisibleNotNull branch gets here, because every other branch has already returned.
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DfEENo column of tblTeacher. VSEditor records the table, the column and a MaxLength of 12 for
  ''' whatever reads the attribute. The property has no setter, so the value cannot be edited
  ''' through this view model.
  ''' </summary>
  <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
  Public ReadOnly Property TeacherID_DfEENo As String
    Get
#If DEBUG Then
      ' Compiled only in DEBUG builds. While Bootstrapper.IsDesignMode is set, a fixed placeholder
      ' string is returned, so the field shows text without a loaded teacher. Release builds
      ' always read the lookup.
      If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
#End If
      ' The ?. operator gives Nothing when TeacherID_TeacherLK is Nothing, so an assignment
      ' without a teacher yields Nothing here instead of throwing.
      Return TeacherID_TeacherLK?.DfEENo
    End Get
  End Property

  Public ReadOnly Property TeacherID_DfEENo_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DfEENo", ret) Then
        ret = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Uses the same visibility switch as the other fields, but VisibleNotNull adds a value test that
  ''' applies only in ReadOnlyDetails mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' In Visual Basic, comparing a Nothing string to "" with = gives True. This hides
              ' the field both for an empty DfEENo and when no teacher is linked. Example:
              ' VisibleNotNull with ReadOnlyDetails and a Nothing TeacherID_TeacherLK makes
              ' TeacherID_DfEENo Nothing, which gives Return False. In any other ViewMode, Case
              ' Else does nothing and the field stays visible even when empty.
              If TeacherID_DfEENo = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      ' Reached by VisibleNotNull with a non-empty value, or with any value outside
      ' ReadOnlyDetails.
      Return True
    End Get
  End Property

  ''' <summary>
  ''' TravelBase column of tblTeacher, with MaxLength 30 in the VSEditor attribute. Nothing in this
  ''' getter checks that length; it only passes through what the lookup holds.
  ''' </summary>
  <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
  Public ReadOnly Property TeacherID_TravelBase As String
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
#End If
      ' Yields Nothing, not "", when no teacher is linked. Callers that concatenate or measure the
      ' text need to allow for that.
      Return TeacherID_TeacherLK?.TravelBase
    End Get
  End Property

  Public ReadOnly Property TeacherID_TravelBase_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_TravelBase", ret) Then
        ret = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' An empty or Nothing TravelBase hides the field only while ViewMode is
              ' ReadOnlyDetails. Every other mode keeps it shown under VisibleNotNull.
              If TeacherID_TravelBase = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' StdPayCode column of tblTeacher, up to 10 characters per its VSEditor attribute. It is Nothing
  ''' when the assignment has no teacher.
  ''' </summary>
  <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
  Public ReadOnly Property TeacherID_StdPayCode As String
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return "(StdPayCode Value)"
#End If
      Return TeacherID_TeacherLK?.StdPayCode
    End Get
  End Property

  Public ReadOnly Property TeacherID_StdPayCode_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_StdPayCode", ret) Then
        ret = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' The visibility rule matches DfEENo. AlwaysVisible shows the field even when StdPayCode is
  ''' Nothing, because the value test sits only in the VisibleNotNull branch.
  ''' </summary>
  Public ReadOnly Property TeacherID_StdPayCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_StdPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Example: a teacher whose StdPayCode is "" under VisibleNotNull hides the field in
              ' ReadOnlyDetails, but shows it in any editing ViewMode.
              If TeacherID_StdPayCode = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' BackPayCode column of tblTeacher, MaxLength 10. It is read the same way as StdPayCode and is
  ''' equally Nothing without a teacher.
  ''' </summary>
  <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
  Public ReadOnly Property TeacherID_BackPayCode As String
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return "(BackPayCode Value)"
#End If
      Return TeacherID_TeacherLK?.BackPayCode
    End Get
  End Property

  Public ReadOnly Property TeacherID_BackPayCode_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_BackPayCode", ret) Then
        ret = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_BackPayCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_BackPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' The check is against "" only. A BackPayCode made of spaces is not equal to "", so
              ' it keeps the field visible in ReadOnlyDetails.
              If TeacherID_BackPayCode = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' SickPayCode column of tblTeacher, MaxLength 10. In DEBUG design mode it returns a placeholder
  ''' instead of reading the lookup.
  ''' </summary>
  <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
  Public ReadOnly Property TeacherID_SickPayCode As String
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return "(SickPayCode Value)"
#End If
      Return TeacherID_TeacherLK?.SickPayCode
    End Get
  End Property

  Public ReadOnly Property TeacherID_SickPayCode_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_SickPayCode", ret) Then
        ret = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Field key TeacherID_SickPayCode decides which visibility setting UserCodeCheckVisibility
  ''' returns. Renaming the key here detaches the field from its stored setting.
  ''' </summary>
  Public ReadOnly Property TeacherID_SickPayCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_SickPayCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' A Nothing or empty SickPayCode hides the field in ReadOnlyDetails under
              ' VisibleNotNull.
              If TeacherID_SickPayCode = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' ExpensesCode column of tblTeacher, MaxLength 10. It follows the same read path through
  ''' TeacherID_TeacherLK as the other pay codes.
  ''' </summary>
  <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
  Public ReadOnly Property TeacherID_ExpensesCode As String
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return "(ExpensesCode Value)"
#End If
      Return TeacherID_TeacherLK?.ExpensesCode
    End Get
  End Property

  Public ReadOnly Property TeacherID_ExpensesCode_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_ExpensesCode", ret) Then
        ret = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_ExpensesCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_ExpensesCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Same empty-or-Nothing test as the other text fields, applied to ExpensesCode in
              ' ReadOnlyDetails.
              If TeacherID_ExpensesCode = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Area is a Guid? column. When no teacher is linked, ?. gives a Nothing Guid? with HasValue
  ''' False, not a default Guid.
  ''' </summary>
  <VSEditor("tblTeacher", "Area")>
  Public ReadOnly Property TeacherID_Area As Guid?
    Get
#If DEBUG Then
      ' In design mode, a fixed Guid parsed from a literal is returned. It is non-null, so
      ' HasValue is True and the VisibleNotNull test below keeps the field shown in the designer.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
#End If
      Return TeacherID_TeacherLK?.Area
    End Get
  End Property

  Public ReadOnly Property TeacherID_Area_Label As String
    Get
      Dim ret As String = ""
      ' GetTextString uses Area both as the key and as the default caption.
      If Not UserGetLabelDsc("TeacherID_Area", ret) Then
        ret = EnsembleViewModel.GetTextString("Area", "Area")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_Area_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Nullable fields test HasValue instead of comparing with "". A Nothing Area,
              ' whether the teacher has none or there is no teacher, hides the field in
              ' ReadOnlyDetails.
              If Not TeacherID_Area.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Faculty column of tblTeacher, exposed as Guid? exactly as Area is.
  ''' </summary>
  <VSEditor("tblTeacher", "Faculty")>
  Public ReadOnly Property TeacherID_Faculty As Guid?
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
#End If
      Return TeacherID_TeacherLK?.Faculty
    End Get
  End Property

  Public ReadOnly Property TeacherID_Faculty_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_Faculty", ret) Then
        ret = EnsembleViewModel.GetTextString("Faculty", "Faculty")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Example: VisibleNotNull with ReadOnlyDetails and a teacher whose Faculty is
              ' Nothing gives HasValue False, which returns False. The same teacher in any other
              ' ViewMode returns True.
              If Not TeacherID_Faculty.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' TeacherContract column of tblTeacher as Guid?. It is Nothing when either the teacher or the
  ''' column value is missing.
  ''' </summary>
  <VSEditor("tblTeacher", "TeacherContract")>
  Public ReadOnly Property TeacherID_TeacherContract As Guid?
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
#End If
      Return TeacherID_TeacherLK?.TeacherContract
    End Get
  End Property

  Public ReadOnly Property TeacherID_TeacherContract_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_TeacherContract", ret) Then
        ret = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_TeacherContract_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_TeacherContract")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Hides the contract field in ReadOnlyDetails when TeacherContract has no value.
              If Not TeacherID_TeacherContract.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' LineManager column of tblTeacher as Guid?, read through the lookup with the same null
  ''' propagation.
  ''' </summary>
  <VSEditor("tblTeacher", "LineManager")>
  Public ReadOnly Property TeacherID_LineManager As Guid?
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
#End If
      Return TeacherID_TeacherLK?.LineManager
    End Get
  End Property

  Public ReadOnly Property TeacherID_LineManager_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_LineManager", ret) Then
        ret = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LineManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' A Nothing LineManager hides the field only in ReadOnlyDetails under
              ' VisibleNotNull.
              If Not TeacherID_LineManager.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' VisionModerator is exposed as a plain Boolean, not Boolean?. Bindings therefore always get
  ''' True or False.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionModerator")>
  Public ReadOnly Property TeacherID_VisionModerator As Boolean
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return False
#End If
      ' If(x, False) turns a missing teacher, or a Nothing produced by ?., into False. A teacher
      ' without the flag and no teacher at all read the same.
      Return If(TeacherID_TeacherLK?.VisionModerator, False)
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionModerator_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_VisionModerator", ret) Then
        ret = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Has no value test in the VisibleNotNull branch, unlike the text, Guid and date fields.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        ' The Boolean can never be Nothing, so both inner cases fall through. Under VisibleNotNull
        ' the field shows in every ViewMode, including when it reads False.
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' VisionAdministrator column of tblTeacher, flattened to Boolean in the same way as
  ''' VisionModerator.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionAdministrator")>
  Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return False
#End If
      ' Missing teacher or Nothing value reads as False through the If coalescing.
      Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
    End Get
  End Property

  Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_VisionAdministrator", ret) Then
        ret = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' As with VisionModerator, VisibleNotNull cannot hide this Boolean. Only NeverVisible or an
  ''' unmatched setting hides it.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DBSCheck column of tblTeacher as DateTime?. The raw value feeds TeacherID_DBSCheck_Formatted
  ''' and the HasValue test in the visibility getter.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheck")>
  Public ReadOnly Property TeacherID_DBSCheck As DateTime?
    Get
#If DEBUG Then
      ' CDate parses the literal using the current culture's rules. The result is a fixed date for
      ' the designer.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
#End If
      Return TeacherID_TeacherLK?.DBSCheck
    End Get
  End Property

  ''' <summary>
  ''' Display text for DBSCheck. UserGetFormattedValue may supply the whole string. Otherwise a
  ''' present date is formatted, and a missing date leaves "".
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSCheck", ret) Then
        If TeacherID_DBSCheck.HasValue Then
          ' Formatting uses CurrentUICulture, so month abbreviations follow the UI language.
          ' Example: 1 January 2000 in an English UI culture gives "01-Jan-00". Passing the
          ' Nullable boxes its inner DateTime, so the custom format applies to it.
          ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
        End If
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' GetTextString uses DBSCheck both as the key and as the default caption.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheck", ret) Then
        ret = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' A Nothing DBSCheck hides the field in ReadOnlyDetails. _Formatted would also give
              ' "" in that case.
              If Not TeacherID_DBSCheck.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DBSCheckSubmit column of tblTeacher as DateTime?, Nothing without a teacher.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckSubmit")>
  Public ReadOnly Property TeacherID_DBSCheckSubmit As DateTime?
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
#End If
      Return TeacherID_TeacherLK?.DBSCheckSubmit
    End Get
  End Property

  ''' <summary>
  ''' Works like TeacherID_DBSCheck_Formatted: a caller-supplied text first, then dd-MMM-yy, then
  ''' "".
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSCheckSubmit", ret) Then
        If TeacherID_DBSCheckSubmit.HasValue Then
          ' Only two digits of the year are shown. 15 March 2024 becomes "15-Mar-24", and the same
          ' day in 1924 renders identically.
          ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
        End If
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", ret) Then
        ret = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' HasValue on DBSCheckSubmit decides visibility in ReadOnlyDetails under VisibleNotNull.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              If Not TeacherID_DBSCheckSubmit.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DBSCheckRef column of tblTeacher, MaxLength 30, read as text through the lookup.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
  Public ReadOnly Property TeacherID_DBSCheckRef As String
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
#End If
      Return TeacherID_TeacherLK?.DBSCheckRef
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheckRef", ret) Then
        ret = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Hides the reference in ReadOnlyDetails when it is "" or Nothing. Any other
              ' non-empty text shows it.
              If TeacherID_DBSCheckRef = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DBSFormSentToContactDate column of tblTeacher as DateTime?.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate As DateTime?
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
#End If
      Return TeacherID_TeacherLK?.DBSFormSentToContactDate
    End Get
  End Property

  ''' <summary>
  ''' No time of day appears in dd-MMM-yy, so two values on the same date render the same even if
  ''' their times differ.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", ret) Then
        If TeacherID_DBSFormSentToContactDate.HasValue Then
          ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
        End If
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", ret) Then
        ret = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' A missing sent date hides the field in ReadOnlyDetails under VisibleNotNull.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              If Not TeacherID_DBSFormSentToContactDate.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DBSFormReturnedFromContactDate column of tblTeacher as DateTime?, Nothing without a teacher.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As DateTime?
    Get
#If DEBUG Then
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
#End If
      Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue is tried with the full field key. The built-in format is used only when
  ''' it returns False and a date is present.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
    Get
      Dim ret As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", ret) Then
        If TeacherID_DBSFormReturnedFromContactDate.HasValue Then
          ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
        End If
      End If
      Return ret
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", ret) Then
        ret = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' HasValue on the returned date controls ReadOnlyDetails visibility under VisibleNotNull.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              If Not TeacherID_DBSFormReturnedFromContactDate.HasValue Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' DBSCheckNotes column of tblTeacher, MaxLength 255 in VSEditor. It is exposed unchanged, with
  ''' no trimming.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
  Public ReadOnly Property TeacherID_DBSCheckNotes As String
    Get
#If DEBUG Then
      ' Design-mode placeholder text, compiled only in DEBUG builds.
      If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
#End If
      Return TeacherID_TeacherLK?.DBSCheckNotes
    End Get
  End Property

  Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
    Get
      Dim ret As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", ret) Then
        ret = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' The last joined field in this region. Its visibility switch matches the other text fields.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.ReadOnlyDetails
              ' Notes that are "" or Nothing hide the field in ReadOnlyDetails. Other ViewModes
              ' keep it shown under VisibleNotNull.
              If TeacherID_DBSCheckNotes = "" Then
                Return False
              End If
            Case Else
          End Select
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

#End Region


#End Region

End Class
