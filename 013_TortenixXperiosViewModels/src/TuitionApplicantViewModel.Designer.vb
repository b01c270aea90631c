Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Base

Partial Public Class TuitionApplicantViewModel

    '-- PupilID
#Region "PupilID"

#Region "PupilID_ConsentGiven5"

    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_ConsentGiven6"

    <VSEditor("tblPupil", "ConsentGiven6")>
    Public Overloads ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then
                    Return False
                Else
                    Return LK.ConsentGiven6
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven6", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_DoctorsName"

    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public Overloads ReadOnly Property PupilID_DoctorsName As String
        Get
            If IsDesignMode Then
                Return "(DoctorsName Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.DoctorsName
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsName", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_DoctorsSurgery"

    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public Overloads ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If IsDesignMode Then
                Return "(DoctorsSurgery Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.DoctorsSurgery
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsSurgery", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_DoctorsAddress"

    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public Overloads ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If IsDesignMode Then
                Return "(DoctorsAddress Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.DoctorsAddress
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsAddress", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If PupilID_DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_DoctorsTelNo"

    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public Overloads ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If IsDesignMode Then
                Return "(DoctorsTelNo Value)"
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.DoctorsTelNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsTelNo", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If PupilID_DoctorsTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "PupilID_AssistedPurchaseDate"

    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public Overloads ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK = PupilID_PupilLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.AssistedPurchaseDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim X_Result As String = ""
            If Not UserGetFormattedValue("PupilID_AssistedPurchaseDate", X_Result) Then
                If PupilID_AssistedPurchaseDate.HasValue Then
                    X_Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
                End If
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("PupilID_AssistedPurchaseDate", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If PupilID_AssistedPurchaseDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

    '-- Remission_Code
#Region "Remission_Code"

#Region "Remission_RemissionDsc"

    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public Overloads ReadOnly Property Remission_RemissionDsc As String
        Get
            If IsDesignMode Then
                Return "(RemissionDsc Value)"
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.RemissionDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionDsc", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If Remission_RemissionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_RemissionFullDsc"

    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public Overloads ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If IsDesignMode Then
                Return "(RemissionFullDsc Value)"
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.RemissionFullDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If Remission_RemissionFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_RemissionType"

    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public Overloads ReadOnly Property Remission_RemissionType As String
        Get
            If IsDesignMode Then
                Return "P"
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.RemissionType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim X_Result As String = ""
            If Not UserGetFormattedValue("Remission_RemissionType", X_Result) Then
                Select Case Remission_RemissionType
                    Case Nothing
                        X_Result = ""
                    Case "P"
                        X_Result = "Percentage Remission"
                    Case "V"
                        X_Result = "Value Remission"
                    Case Else
                        X_Result = ""
                End Select
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If Remission_RemissionType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_RemissionValue"

    <VSEditor("tblRemission", "RemissionValue")>
    Public Overloads ReadOnly Property Remission_RemissionValue As Single
        Get
            If IsDesignMode Then
                Return 1
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return 0
                Else
                    Return LK.RemissionValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim X_Result As String = ""
            If Not UserGetFormattedValue("Remission_RemissionValue", X_Result) Then
                X_Result = String.Format("{0}", Remission_RemissionValue)
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If Remission_RemissionValue = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_AvailableOnline"

    <VSEditor("tblRemission", "AvailableOnline")>
    Public Overloads ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return False
                Else
                    Return LK.AvailableOnline
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_AvailableForSchoolsPortal"

    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public Overloads ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return False
                Else
                    Return LK.AvailableForSchoolsPortal
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_RequestEvidence"

    <VSEditor("tblRemission", "RequestEvidence")>
    Public Overloads ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return False
                Else
                    Return LK.RequestEvidence
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_RequestEvidence", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_Funding"

    <VSEditor("tblRemission", "Funding")>
    Public Overloads ReadOnly Property Remission_Funding As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.Funding
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_Funding", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If Remission_Funding Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Remission_ServiceTypeCategoryGroup"

    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public Overloads ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                Dim LK = Remission_RemissionLK
                If LK Is Nothing Then
                    Return Nothing
                Else
                    Return LK.ServiceTypeCategoryGroup
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim X_Result As String = ""
            If Not UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", X_Result) Then
                If Remission_ServiceTypeCategoryGroup And 1 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Centre Tuition"
                End If
                If Remission_ServiceTypeCategoryGroup And 128 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Exams"
                End If
                If Remission_ServiceTypeCategoryGroup And 16 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Resource Hire"
                End If
                If Remission_ServiceTypeCategoryGroup And 2 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "School Tuition"
                End If
                If Remission_ServiceTypeCategoryGroup And 256 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Studies"
                End If
                If Remission_ServiceTypeCategoryGroup And 32 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Auditions"
                End If
                If Remission_ServiceTypeCategoryGroup And 4 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "HomeTuition"
                End If
                If Remission_ServiceTypeCategoryGroup And 64 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Events"
                End If
                If Remission_ServiceTypeCategoryGroup And 8 Then
                    If X_Result <> "" Then X_Result &= " And "
                    X_Result &= "Group Membership"
                End If
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim X_Result As String = ""
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", X_Result) Then
                X_Result = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If
            Return X_Result
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.Add
                            If Remission_ServiceTypeCategoryGroup = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
