' Adds create-mode reactions to property edits and read-only views of the linked group record to
' ActivityPlanViewModel. When an edit marks the plan modified in create mode, PropertyModified
' refreshes the parent record card's toolbar and adjusts the current activity plan year to match
' the edited ServiceType or LinkedToTerms. Each GroupID_ property reads one field of
' GroupID_GroupLK and has companion Label, Visible and sometimes Formatted properties. Those
' companions first ask the user-customisation hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to built-in text and rules only when the hook gives
' nothing. A shared design-mode instance lets designers bind to the view model without live data.
Imports Tortenix.Core.Utils
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Core.DataQuery
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.DBCommand

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Extends the base change handling. The create-mode follow-up runs only when the plan is
    ''' Modified and the parent collection is in CreateMode, so edits in other modes or edits that
    ''' leave the item unmodified change nothing here.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base call runs first, so the Modified test below reads whatever state the base call
        ' leaves, and the toolbar refresh reflects this edit.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        'refresh CurrentActivityPlanYear
        If Modified AndAlso ParentCollection.ActivityPlanMode = ActivityPlanViewModelCollection.ActivityPlanModeEnum.CreateMode Then
            ' Refreshed on every qualifying edit, not just the two cases below, so toolbar
            ' commands follow the modified state as soon as it changes.
            ParentCollection.ParentRecordCardViewModel.RefreshToolBar()

            ' Matching is on the literal property name string, so renaming ServiceType or
            ' LinkedToTerms without changing these cases silently stops the follow-up work.
            Select Case PropertyName

                ' A new service type can change which rate applies, so bindings to ActivityRate
                ' are told to re-read before the year's own rate is touched.
                Case "ServiceType"
                    'default Service
                    RaisePropertyChanged("ActivityRate")

                    ' Nothing to adjust until a current year view model exists; the toolbar
                    ' refresh above has already run regardless.
                    If CurrentActivityPlanYearViewModel IsNot Nothing Then

                        ' Only the IndirectTuition category keeps the year's existing rate; any
                        ' other category clears it so a rate chosen for the old type is not
                        ' carried over.
                        If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.IndirectTuition Then
                            CurrentActivityPlanYearViewModel.ActivityRate = Nothing
                        End If

                        ' Runs whether or not the rate was cleared, because visibility on the year
                        ' can depend on the service type itself.
                        CurrentActivityPlanYearViewModel.RefreshVisibles()
                    End If

                ' Switching term linking resets the first-term session count on the current year,
                ' overwriting any value typed there before.
                Case "LinkedToTerms"
                    If CurrentActivityPlanYearViewModel IsNot Nothing Then

                        If LinkedToTerms Then
                            ' Takes DefaultSessions from the first academic-year term with TermNo
                            ' 1; for example, if term 1 defaults to 12 sessions, Term1Sessions
                            ' becomes 12.
                            CurrentActivityPlanYearViewModel.Term1Sessions = ParentCollection.LKAcademicYearTermModelList.Where(Function(x) x.TermNo = 1).FirstOrDefault.DefaultSessions
                        Else
                            ' When not linked to terms, the count is reset to a flat 1 rather than
                            ' kept from the linked value.
                            CurrentActivityPlanYearViewModel.Term1Sessions = 1
                        End If


                        ' Called after Term1Sessions is set, so visibility rules see the new count
                        ' and linking state together.
                        CurrentActivityPlanYearViewModel.RefreshVisibles()
                    End If


            End Select

        End If

    End Sub

#Region "VSEditor Properties"

    ''' <summary>
    ''' A user-supplied formatted value wins; otherwise the fee is shown with the "c" currency
    ''' format of the current culture, for example 25 shows as 25.00 with that culture's currency
    ''' symbol.
    ''' </summary>
    Public ReadOnly Property GroupID_EnrolmentFee_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("GroupID_EnrolmentFee", _Value) Then _Value = String.Format("{0:c}", GroupID_EnrolmentFee)
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Label lookup order: a user-defined description for the field key first, then the shared text
    ''' resource "EnrolmentFee" with the English default passed alongside it.
    ''' </summary>
    Public ReadOnly Property GroupID_EnrolmentFee_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_EnrolmentFee", _Value) Then _Value = EnsembleViewModel.GetTextString("EnrolmentFee", "Enrolment Fee")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule reused by every field below: an explicit Hidden or Visible from the user
    ''' hook wins, any unknown result hides, and UseDefault shows the field except where view-only
    ''' mode and an empty value hide it.
    ''' </summary>
    Public ReadOnly Property GroupID_EnrolmentFee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_EnrolmentFee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In view-only mode a fee of exactly 0 is treated as empty and hidden; any
                        ' other amount, including negative, stays visible, and editing modes
                        ' always show it.
                        If GroupID_EnrolmentFee = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Passes through the linked group's VATCode. If GroupID_GroupLK is Nothing the
    ''' null-conditional gives a Guid? with no value, which the view-only rule below treats as
    ''' empty. In design mode a fixed Guid is returned without touching the lookup.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public ReadOnly Property GroupID_VATCode As Guid?
        Get
            If Bootstrapper.isDesignMode _
            Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property GroupID_VATCode_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_VATCode", _Value) Then _Value = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Same shape as the fee rule, but emptiness here means the nullable Guid has no value, as when
    ''' no group is linked.
    ''' </summary>
    Public ReadOnly Property GroupID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not GroupID_VATCode.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns Nothing, which for a Boolean is False. Otherwise the value comes from
    ''' the linked group's GAEnabled flag.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public ReadOnly Property GroupID_GAEnabled As Boolean
        Get
            If Bootstrapper.isDesignMode _
            Then Return Nothing

            Return GroupID_GroupLK?.GAEnabled
        End Get
    End Property
    Public ReadOnly Property GroupID_GAEnabled_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_GAEnabled", _Value) Then _Value = EnsembleViewModel.GetTextString("GAEnabled", "GAEnabled")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefault both branches return True, so a Boolean field is shown in every view mode
    ''' unless the user hook hides it or returns an unknown value; False is never treated as empty.
    ''' </summary>
    Public ReadOnly Property GroupID_GAEnabled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_GAEnabled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads TeacherID from the linked group as a nullable Guid, so an unlinked group or a group
    ''' without a teacher both come back with no value.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public ReadOnly Property GroupID_TeacherID As Guid?
        Get
            If Bootstrapper.isDesignMode _
            Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.TeacherID
        End Get
    End Property
    Public ReadOnly Property GroupID_TeacherID_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_TeacherID", _Value) Then _Value = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' With UseDefault in view-only mode the field disappears when no teacher is set, while edit
    ''' modes keep it on screen so a value can be chosen.
    ''' </summary>
    Public ReadOnly Property GroupID_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not GroupID_TeacherID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Department follows the same nullable pass-through as TeacherID; a missing group and a blank
    ''' department look the same to callers.
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public ReadOnly Property GroupID_Department As Guid?
        Get
            If Bootstrapper.isDesignMode _
            Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.Department
        End Get
    End Property
    Public ReadOnly Property GroupID_Department_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_Department", _Value) Then _Value = EnsembleViewModel.GetTextString("Department", "Department")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view-only mode when Department has no value; otherwise shown unless the user hook
    ''' says Hidden or returns an unrecognised result.
    ''' </summary>
    Public ReadOnly Property GroupID_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not GroupID_Department.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' LedgerCode is read straight from the linked group; the design-mode path returns a fixed Guid
    ''' before any lookup is made.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupID_LedgerCode As Guid?
        Get
            If Bootstrapper.isDesignMode _
            then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property GroupID_LedgerCode_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_LedgerCode", _Value) Then _Value = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' An unset ledger code hides the field only in view-only mode under UseDefault; edit modes
    ''' still show it.
    ''' </summary>
    Public ReadOnly Property GroupID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not GroupID_LedgerCode.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable Guid fields above, CentreID is returned as a plain Guid, so callers
    ''' cannot tell from HasValue whether a group is linked.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public ReadOnly Property GroupID_CentreID As Guid
        Get
            If Bootstrapper.isDesignMode _
            then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.CentreID
        End Get
    End Property
    Public ReadOnly Property GroupID_CentreID_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_CentreID", _Value) Then _Value = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' No emptiness test here: under UseDefault the centre is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property GroupID_CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The group's ServiceType is also a plain Guid, read from the linked group record and separate
    ''' from this plan's own ServiceType, which drives the case in PropertyModified.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode _
            then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property GroupID_ServiceType_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_ServiceType", _Value) Then _Value = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Always shown under UseDefault, whatever the view mode; only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property GroupID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returned as a Byte code. Design mode returns 1, which the formatter below shows as "Start
    ''' anytime".
    ''' </summary>
    <VSEditor("tblGroup", "StartDateOption")>
    Public ReadOnly Property GroupID_StartDateOption As Byte
        Get
            If Bootstrapper.isDesignMode _
            Then Return 1

            Return GroupID_GroupLK?.StartDateOption
        End Get
    End Property
    Public ReadOnly Property GroupID_StartDateOption_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("GroupID_StartDateOption", _Value) Then
                ' Fixed code-to-text table: 1 gives "Start anytime", 2 gives "Start of Term", and
                ' any other code, including 0, gives an empty string. A user-formatted value skips
                ' the table entirely.
                Select Case GroupID_StartDateOption
                    Case 1
                        _Value = "Start anytime"
                    Case 2
                        _Value = "Start of Term"
                    Case Else
                        _Value = ""
                End Select
            End If
            Return _Value
        End Get
    End Property
    Public ReadOnly Property GroupID_StartDateOption_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_StartDateOption", _Value) Then _Value = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' The start option stays visible under UseDefault even when its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property GroupID_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Lower age bound from the linked group as a Byte, so only 0 to 255 can be held; design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public ReadOnly Property GroupID_AgeFrom As Byte
        Get
            If Bootstrapper.isDesignMode _
            Then Return 1

            Return GroupID_GroupLK?.AgeFrom
        End Get
    End Property
    Public ReadOnly Property GroupID_AgeFrom_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_AgeFrom", _Value) Then _Value = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Age fields have no emptiness check, so an age of 0 is still shown under UseDefault.
    ''' </summary>
    Public ReadOnly Property GroupID_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Upper age bound from the linked group, also a Byte with design value 1; nothing here checks
    ''' that it is not below AgeFrom.
    ''' </summary>
    <VSEditor("tblGroup", "AgeTo")>
    Public ReadOnly Property GroupID_AgeTo As Byte
        Get
            If Bootstrapper.isDesignMode _
            Then Return 1

            Return GroupID_GroupLK?.AgeTo
        End Get
    End Property
    Public ReadOnly Property GroupID_AgeTo_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_AgeTo", _Value) Then _Value = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Follows the AgeFrom rule: always shown under UseDefault in any view mode.
    ''' </summary>
    Public ReadOnly Property GroupID_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Catalogue flag from the linked group; design mode returns Nothing, which reads as False for
    ''' a Boolean.
    ''' </summary>
    <VSEditor("tblGroup", "IncludeInCatalog")>
    Public ReadOnly Property GroupID_IncludeInCatalog As Boolean
        Get
            If Bootstrapper.isDesignMode _
            Then Return Nothing

            Return GroupID_GroupLK?.IncludeInCatalog
        End Get
    End Property
    Public ReadOnly Property GroupID_IncludeInCatalog_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_IncludeInCatalog", _Value) Then _Value = EnsembleViewModel.GetTextString("IncludeInCatalog", "Include In Catalog")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Shown under UseDefault in every mode, so a False flag still appears in view-only screens.
    ''' </summary>
    Public ReadOnly Property GroupID_IncludeInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_IncludeInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ActivitySection is a nullable Guid from the linked group; no value means either no group or
    ''' no section set.
    ''' </summary>
    <VSEditor("tblGroup", "ActivitySection")>
    Public ReadOnly Property GroupID_ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode _
            then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.ActivitySection
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivitySection_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_ActivitySection", _Value) Then _Value = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' View-only mode under UseDefault hides the section when it has no value.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not GroupID_ActivitySection.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ActivityLevel mirrors ActivitySection: a nullable Guid passed straight through, with a fixed
    ''' Guid in design mode.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityLevel")>
    Public ReadOnly Property GroupID_ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode _
            then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return GroupID_GroupLK?.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property GroupID_ActivityLevel_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_ActivityLevel", _Value) Then _Value = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' A missing level is hidden only in view-only mode; the user hook can still force it either
    ''' way.
    ''' </summary>
    Public ReadOnly Property GroupID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Not GroupID_ActivityLevel.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A single-character code, as the MaxLength of 1 on the attribute states; design mode returns
    ''' "F", which formats as "Payment in Full".
    ''' </summary>
    <VSEditor("tblGroup", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property GroupID_InstallmentOption As String
        Get
            If Bootstrapper.isDesignMode _
            Then Return "F"

            Return GroupID_GroupLK?.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property GroupID_InstallmentOption_Formatted As String
        Get
            Dim _Value As String = ""
            If Not UserGetFormattedValue("GroupID_InstallmentOption", _Value) Then
                ' Checked before the Select so a missing code, from an unlinked group or a blank
                ' column, gives an empty display string.
                If GroupID_InstallmentOption Is Nothing Then
                    _Value = ""
                Else
                    ' Code table: "F" is payment in full, "M" is over 10 months, "T" is per term.
                    ' The match is case-sensitive under the default Option Compare Binary, so "f"
                    ' formats as empty.
                    Select Case GroupID_InstallmentOption
                        Case "F"
                            _Value = "Payment in Full"
                        Case "M"
                            _Value = "Payment over 10 Months"
                        Case "T"
                            _Value = "Payment per Term"
                        Case Else
                            _Value = ""
                    End Select
                End If
            End If
            Return _Value
        End Get
    End Property
    Public ReadOnly Property GroupID_InstallmentOption_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_InstallmentOption", _Value) Then _Value = EnsembleViewModel.GetTextString("InstallmentOption", "Installment Option")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefault in view-only mode the field hides when the code is empty.
    ''' </summary>
    Public ReadOnly Property GroupID_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' VB's = treats Nothing and "" as equal for strings, so both an unset code
                        ' and an empty one hide the field here.
                        If GroupID_InstallmentOption = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Image flag from the linked group; design mode gives False via Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "ImageExists")>
    Public ReadOnly Property GroupID_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode _
            Then Return Nothing

            Return GroupID_GroupLK?.ImageExists
        End Get
    End Property
    Public ReadOnly Property GroupID_ImageExists_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_ImageExists", _Value) Then _Value = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Always shown under UseDefault in every mode.
    ''' </summary>
    Public ReadOnly Property GroupID_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UsePart flag from the linked group; Nothing in design mode becomes False.
    ''' </summary>
    <VSEditor("tblGroup", "UsePart")>
    Public ReadOnly Property GroupID_UsePart As Boolean
        Get
            If Bootstrapper.isDesignMode _
            Then Return Nothing

            Return GroupID_GroupLK?.UsePart
        End Get
    End Property
    Public ReadOnly Property GroupID_UsePart_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_UsePart", _Value) Then _Value = EnsembleViewModel.GetTextString("UsePart", "Use Part")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' No view-only emptiness rule for this flag; UseDefault always shows it.
    ''' </summary>
    Public ReadOnly Property GroupID_UsePart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UsePart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UseMemberNo flag passed through from the linked group, False in design mode.
    ''' </summary>
    <VSEditor("tblGroup", "UseMemberNo")>
    Public ReadOnly Property GroupID_UseMemberNo As Boolean
        Get
            If Bootstrapper.isDesignMode _
            Then Return Nothing

            Return GroupID_GroupLK?.UseMemberNo
        End Get
    End Property
    Public ReadOnly Property GroupID_UseMemberNo_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_UseMemberNo", _Value) Then _Value = EnsembleViewModel.GetTextString("UseMemberNo", "Use Member No")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Visible under UseDefault in all modes, like the other Boolean group flags.
    ''' </summary>
    Public ReadOnly Property GroupID_UseMemberNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_UseMemberNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive flag of the linked group, not of this plan; design mode returns False.
    ''' </summary>
    <VSEditor("tblGroup", "Archive")>
    Public ReadOnly Property GroupID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode _
            Then Return Nothing

            Return GroupID_GroupLK?.Archive
        End Get
    End Property
    Public ReadOnly Property GroupID_Archive_Label As String
        Get
            Dim _Value As String = ""
            If Not UserGetLabelDsc("GroupID_Archive", _Value) Then _Value = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return _Value
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefault the archive flag shows in every view mode; only the user hook hides it.
    ''' </summary>
    Public ReadOnly Property GroupID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Each read builds a fresh instance, so changes made to one design-time object are not seen on
    ''' the next read.
    ''' </summary>
    Public Shared ReadOnly Property ActivityPlanViewModel_DesignMode As ActivityPlanViewModel
        Get
            ' Created with a new, empty parent collection and Nothing for the last two arguments,
            ' so any code that needs a real parent record card or lookup lists has none to use
            ' here.
            Dim _vm = New ActivityPlanViewModel(New ActivityPlanViewModelCollection, True, Nothing, Nothing)

            Dim _ActivityPlan = New ActivityPlanModel

            ' Attaches an empty ActivityPlanModel so bound properties have an item to read instead
            ' of Nothing.
            _vm.ItemModelBase = _ActivityPlan

            Return _vm
        End Get
    End Property

End Class
