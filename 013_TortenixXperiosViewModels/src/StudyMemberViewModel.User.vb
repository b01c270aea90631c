Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberViewModel

''' <summary>
''' Each field of the previous enrolment follows the same pattern: a read-only value, a label, a
''' visibility rule and, for dates and amounts, a formatted string. Nothing here writes back.
''' </summary>
<VSEditor("tblStudyMember","AcceptDate")>
Public ReadOnly Property PreviousStudyMember_AcceptDate As Date?
    Get
        ' Design mode returns a fixed placeholder before touching the lookup, so the designer
        ' renders without a loaded record.
        If IsDesignMode Then Return CDate("01-Jan-2000")
        ' Null-conditional access means the date is Nothing when no previous enrolment is looked
        ' up, and Browse then hides it.
        Return PreviousStudyMember_StudyMemberLK?.AcceptDate
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_AcceptDate_Formatted As String
    Get
        ' The key is a plain string rather than NameOf, so renaming the property will not be
        ' caught by the compiler here.
        Return GetFormattedLabel(PreviousStudyMember_AcceptDate, "PreviousStudyMember_AcceptDate")
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_AcceptDate_Label As String
    Get
        ' NameOf keeps this key in step with the property name if the property is renamed.
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_AcceptDate), XperiosLanguage.GetLanguageString("AcceptDate","Accept Date"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_AcceptDate_Visible As Boolean
    Get
        ' Visibility is decided in a fixed order. A user-code override of Hide or Show wins
        ' outright, and only Notspecified lets the view mode decide.
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_AcceptDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' In Browse an empty date hides the field. In every other view mode it is
                    ' shown whether or not a value exists.
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_AcceptDate is nothing, False, True)
                    Case Else : Return True
                End Select
            ' Any enum value other than Hide, Show or Notspecified lands here, and the field is
            ' hidden.
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudyMember","OfferInfo",MaxLength:=10000)>
Public ReadOnly Property PreviousStudyMember_OfferInfo As String
    Get
        If IsDesignMode Then Return "(OfferInfo Value)"
        Return PreviousStudyMember_StudyMemberLK?.OfferInfo
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_OfferInfo_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_OfferInfo), XperiosLanguage.GetLanguageString("OfferInfo","Offer Info"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_OfferInfo_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_OfferInfo))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' VB's = treats Nothing as equal to "", so both a missing lookup and empty
                    ' text hide the field in Browse.
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_OfferInfo = "", False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudyMember","ChangeRequestDate")>
Public ReadOnly Property PreviousStudyMember_ChangeRequestDate As Date?
    Get
        If IsDesignMode Then Return CDate("01-Jan-2000")
        Return PreviousStudyMember_StudyMemberLK?.ChangeRequestDate
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Formatted As String
    Get
        Return GetFormattedLabel(PreviousStudyMember_ChangeRequestDate, "PreviousStudyMember_ChangeRequestDate")
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_ChangeRequestDate), XperiosLanguage.GetLanguageString("ChangeRequestDate","Change Request Date"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ChangeRequestDate_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_ChangeRequestDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_ChangeRequestDate is nothing, False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudyMember","ChangeRequestInfo",MaxLength:=1000)>
Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo As String
    Get
        If IsDesignMode Then Return "(ChangeRequestInfo Value)"
        Return PreviousStudyMember_StudyMemberLK?.ChangeRequestInfo
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_ChangeRequestInfo), XperiosLanguage.GetLanguageString("ChangeRequestInfo","Change Request Info"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ChangeRequestInfo_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_ChangeRequestInfo))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_ChangeRequestInfo = "", False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudyMember","PreviousStudyMember")>
Public ReadOnly Property PreviousStudyMember_PreviousStudyMember As Guid?
    Get
        If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PreviousStudyMember_StudyMemberLK?.PreviousStudyMember
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_PreviousStudyMember_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_PreviousStudyMember), XperiosLanguage.GetLanguageString("PreviousStudyMember","Previous Study Member"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_PreviousStudyMember_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_PreviousStudyMember))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' This is a nullable key, hidden in Browse only when it is Nothing. The
                    ' non-nullable keys below are always shown.
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_PreviousStudyMember is nothing, False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudyMember","VATCode")>
Public ReadOnly Property PreviousStudyMember_VATCode As Guid
    Get
        If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' With no previous enrolment loaded this returns Guid.Empty rather than Nothing, so
        ' callers cannot tell an absent record from an unset key.
        Return If(PreviousStudyMember_StudyMemberLK?.VATCode, Guid.Empty)
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_VATCode_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_VATCode), XperiosLanguage.GetLanguageString("VATCode","VATCode"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_VATCode_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_VATCode))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' There is no emptiness check here. The key is shown in every view mode unless
                ' user code hides it, even when it has fallen back to Guid.Empty.
                Select Case ViewMode
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudy","StudyDsc",MaxLength:=50)>
Public ReadOnly Property PreviousStudyMember_StudyDsc As String
    Get
        If IsDesignMode Then Return "(StudyDsc Value)"
        Return PreviousStudyMember_StudyMemberLK?.StudyDsc
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_StudyDsc_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_StudyDsc), XperiosLanguage.GetLanguageString("StudyDsc","Study"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_StudyDsc_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_StudyDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' StudyDsc belongs to the course table but is read through the same enrolment
                    ' lookup, so it is Nothing whenever that lookup is.
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_StudyDsc = "", False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudy","ServiceType")>
Public ReadOnly Property PreviousStudyMember_ServiceType As Guid
    Get
        If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return If(PreviousStudyMember_StudyMemberLK?.ServiceType, Guid.Empty)
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ServiceType_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_ServiceType), XperiosLanguage.GetLanguageString("ServiceType","Service Type"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ServiceType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_ServiceType))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblStudy","AcademicYear")>
Public ReadOnly Property PreviousStudyMember_AcademicYear As Guid
    Get
        If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return If(PreviousStudyMember_StudyMemberLK?.AcademicYear, Guid.Empty)
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_AcademicYear_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_AcademicYear), XperiosLanguage.GetLanguageString("AcademicYear","Academic Year"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_AcademicYear_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_AcademicYear))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblServiceType","ServiceTypeDsc",MaxLength:=100)>
Public ReadOnly Property PreviousStudyMember_ServiceTypeDsc As String
    Get
        If IsDesignMode Then Return "(ServiceTypeDsc Value)"
        Return PreviousStudyMember_StudyMemberLK?.ServiceTypeDsc
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ServiceTypeDsc_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_ServiceTypeDsc), XperiosLanguage.GetLanguageString("ServiceTypeDsc","Service Type"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ServiceTypeDsc_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_ServiceTypeDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_ServiceTypeDsc = "", False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblServiceType","ServiceTypeCategory")>
Public ReadOnly Property PreviousStudyMember_ServiceTypeCategory As Byte
    Get
        If IsDesignMode Then Return 1
        ' The fallback is 0 when no previous enrolment is loaded, while the design-time value is
        ' 1, so the designer and runtime show different numbers.
        Return If(PreviousStudyMember_StudyMemberLK?.ServiceTypeCategory, CByte(0))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ServiceTypeCategory_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_ServiceTypeCategory), XperiosLanguage.GetLanguageString("ServiceTypeCategory","Service Type Category"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_ServiceTypeCategory_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_ServiceTypeCategory))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' The category is shown unless overridden, so a fallback 0 is displayed as is.
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblContact","FirstName",MaxLength:=30)>
Public ReadOnly Property PreviousStudyMember_FirstName As String
    Get
        If IsDesignMode Then Return "(FirstName Value)"
        Return PreviousStudyMember_StudyMemberLK?.FirstName
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_FirstName_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_FirstName), XperiosLanguage.GetLanguageString("FirstName","First Name"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_FirstName_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_FirstName))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_FirstName = "", False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblContact","LastName",MaxLength:=30)>
Public ReadOnly Property PreviousStudyMember_LastName As String
    Get
        If IsDesignMode Then Return "(LastName Value)"
        Return PreviousStudyMember_StudyMemberLK?.LastName
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_LastName_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_LastName), XperiosLanguage.GetLanguageString("LastName","Last Name"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_LastName_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_LastName))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_LastName = "", False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblContact","BlockAllCommunication")>
Public ReadOnly Property PreviousStudyMember_BlockAllCommunication As Boolean
    Get
        If IsDesignMode Then Return False
        ' A missing record reads as False, the same as communication not being blocked.
        Return If(PreviousStudyMember_StudyMemberLK?.BlockAllCommunication, False)
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_BlockAllCommunication_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_BlockAllCommunication), XperiosLanguage.GetLanguageString("BlockAllCommunication","Block All Communication"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_BlockAllCommunication_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_BlockAllCommunication))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' A Boolean has no empty state, so the flag is shown in every view mode,
                    ' including when it is False.
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("","TransValue")>
Public ReadOnly Property PreviousStudyMember_TransValue As Decimal
    Get
        If IsDesignMode Then Return 1.00
        ' This falls back to 0 when there is no previous enrolment. The Browse rule then hides it,
        ' so a genuine zero charge is hidden as well.
        Return If(PreviousStudyMember_StudyMemberLK?.TransValue, 0D)
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_TransValue_Formatted As String
    Get
        Return GetFormattedLabel(PreviousStudyMember_TransValue, "PreviousStudyMember_TransValue")
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_TransValue_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_TransValue), XperiosLanguage.GetLanguageString("TransValue","Trans Value"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_TransValue_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_TransValue))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' Zero counts as empty here. For example, a charged amount of 0.00 is hidden
                    ' in Browse, while 0.01 is shown.
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_TransValue = 0, False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("","PaidValue")>
Public ReadOnly Property PreviousStudyMember_PaidValue As Decimal
    Get
        If IsDesignMode Then Return 1.00
        Return If(PreviousStudyMember_StudyMemberLK?.PaidValue, 0D)
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_PaidValue_Formatted As String
    Get
        Return GetFormattedLabel(PreviousStudyMember_PaidValue, "PreviousStudyMember_PaidValue")
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_PaidValue_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.PreviousStudyMember_PaidValue), XperiosLanguage.GetLanguageString("PaidValue","Paid Value"))
    End Get
End Property
Public ReadOnly Property PreviousStudyMember_PaidValue_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.PreviousStudyMember_PaidValue))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    ' The same zero rule applies as for the charged amount, so a previous
                    ' enrolment with nothing paid (0) shows no paid field in Browse.
                    Case AppViewModeEnum.Browse : Return IIf(PreviousStudyMember_PaidValue = 0, False, True)
                    Case Else : Return True
                End Select
            case else : Return False
        End Select
    End Get
End Property
<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
Public ReadOnly Property VATCode_VATCodeDsc As String
    Get
        If IsDesignMode Then Return "(VATCodeDsc Value)"
        ' The tax-code fields read a separate lookup, VATCode_VATCodeLK, not the previous
        ' enrolment, so they can be filled or empty independently of it.
        Return VATCode_VATCodeLK?.VATCodeDsc
    End Get
End Property
Public ReadOnly Property VATCode_VATCodeDsc_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.VATCode_VATCodeDsc), XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode"))
    End Get
End Property
Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.VATCode_VATCodeDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(VATCode_VATCodeDsc = "", False, True)
                    Case Else : Return True
                End Select
            Case Else : Return False
        End Select
    End Get
End Property

<VSEditor("tblVATCode", "VATRate")>
Public ReadOnly Property VATCode_VATRate As Decimal
    Get
        If IsDesignMode Then Return 1.00
        ' The rate falls back to 0 with no tax-code lookup. Browse then hides a rate of 0 as if it
        ' were empty, so a zero-rated code shows no rate.
        Return If(VATCode_VATCodeLK?.VATRate, 0D)
    End Get
End Property
Public ReadOnly Property VATCode_VATRate_Formatted As String
    Get
        ' Unlike the other formatted values, this one passes its key through NameOf, so a rename
        ' updates it.
        Return GetFormattedLabel(VATCode_VATRate, NameOf(StudyMemberViewModel.VATCode_VATRate))
    End Get
End Property
Public ReadOnly Property VATCode_VATRate_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.VATCode_VATRate), XperiosLanguage.GetLanguageString("VATRate", "VATRate"))
    End Get
End Property
Public ReadOnly Property VATCode_VATRate_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility(NameOf(StudyMemberViewModel.VATCode_VATRate))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Select Case ViewMode
                    Case AppViewModeEnum.Browse : Return IIf(VATCode_VATRate = 0, False, True)
                    Case Else : Return True
                End Select
            Case Else : Return False
        End Select
    End Get
End Property

<VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
Public ReadOnly Property VATCode_VATCodeRef As String
    Get
        If IsDesignMode Then Return "(VATCodeRef Value)"
        Return VATCode_VATCodeLK?.VATCodeRef
    End Get
End Property
Public ReadOnly Property VATCode_VATCodeRef_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.VATCode_VATCodeRef), XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref"))
    End Get
End Property
End Class
