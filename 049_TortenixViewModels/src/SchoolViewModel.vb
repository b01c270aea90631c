' Exposes a school record to a bound view. Each field has a value property that reads from
' ItemModel and falls back to LKSchoolViewModel. It also has _Label, _Visible and _ToolTip
' companions that first ask the user-override hooks (UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip) and then apply fixed defaults. Setters write into ItemModel through
' ChangePropertyValue, raise change notifications, and pass the prior value to PropertyModified.
' The optional Guid links Area, LocalAuthority and Ward add _IsChecked properties that either
' clear the link or pick the first available lookup entry.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel

Partial Public Class SchoolViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.SchoolModel)
    Implements IContactTypeViewModel, IScheduleParentViewModel

    Private m_CurrentContactAssociationViewModel As ContactAssociationViewModel
    Private m_Area_AreaLK As LKAreaViewModel
    Private m_SchoolType_SchoolTypeLK As LKSchoolTypeViewModel
    Private m_LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
    Private m_Ward_WardLK As LKWardViewModel
    Private m_SchoolCategory_SchoolCategoryLK As LKSchoolCategoryViewModel
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    <VSEditor("tblSchool", "SchoolID")>
    Public Property SchoolID As Guid
        Get
            ' The getter checks sources in a fixed order: design mode returns a fixed Guid, a
            ' loaded ItemModel wins next, and otherwise the value is read by column name "ID" from
            ' the LKSchoolViewModel lookup row.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SchoolID
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of Guid)("ID")
        End Get
        Set(value As Guid)
            ' The old value is read before ChangePropertyValue so that PropertyModified receives
            ' the value from before the write. The setter reads ItemModel with no guard, so
            ' ItemModel must be loaded before any assignment; unlike the getter, it has no
            ' LKSchoolViewModel fallback.
            Dim oldValue = Me.ItemModel.SchoolID
            If MyBase.ChangePropertyValue(Of Guid)(Me.ItemModel.SchoolID, value, "SchoolID") Then
                RaisePropertyChanged("SchoolID")
            End If
            ' PropertyModified runs whether or not ChangePropertyValue reported a change.
            ' Assigning the same Guid still reports a modification, just without a PropertyChanged
            ' event.
            PropertyModified(Of Guid)("SchoolID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc returns True when a user-defined label exists and leaves its text in
            ' Label. Only on False is the text resource looked up by key, with "School ID" as the
            ' default.
            If UserGetLabelDsc("SchoolID", Label) = False Then
                Label = EnsembleViewModel.GetTextString("SchoolID", "School ID")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property SchoolID_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force Hide or Show. Any other result falls
            ' through to the built-in rule below.
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' With no user override, SchoolID is shown in both ReadOnly and editable view
                    ' modes.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("SchoolID")
            ' In Visual Basic, comparing with "" is also True when Tip is Nothing, so a missing
            ' user tooltip gets the default text.
            If Tip = "" Then Tip = "Enter SchoolID"
            Return Tip
        End Get
    End Property

    <VSEditor("tblSchool", "DFENumber", MaxLength:=20)>
    Public Property DFENumber As String
        Get
            ' Returns Nothing only when there is neither an ItemModel nor a lookup row. The lookup
            ' row is read by column name "DFENumber".
            If Bootstrapper.isDesignMode Then Return "(DFENumber Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.DFENumber
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of String)("DFENumber")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, with no write, notification or PropertyModified
            ' call. An empty string still passes, so this is the only way to blank the field.
            If value IsNot Nothing Then
                Dim oldValue = Me.ItemModel.DFENumber
                If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.DFENumber, value, "DFENumber") Then
                    RaisePropertyChanged("DFENumber")
                End If
                ' This call is made once per non-Nothing assignment, even when the value is
                ' unchanged.
                PropertyModified(Of String)("DFENumber", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DFENumber_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("DFENumber", Label) = False Then
                ' The default text is the raw field name, unlike fields such as FinancialCode that
                ' fall back to a spaced caption.
                Label = EnsembleViewModel.GetTextString("DFENumber", "DFENumber")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property DFENumber_Visible() As Boolean
        Get
            ' In ReadOnly view mode an empty field is hidden, so read-only forms do not show blank
            ' rows. Editable modes always show the field so it can be filled in.
            Select Case UserCodeCheckVisibility("DFENumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Visual Basic string equality treats Nothing as "", so DFENumber of
                        ' Nothing or "" both hide the field in ReadOnly mode. For example, "12345"
                        ' keeps it visible.
                        If DFENumber = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property DFENumber_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("DFENumber")
            If Tip = "" Then Tip = "Enter DFENumber"
            Return Tip
        End Get
    End Property

    <VSEditor("tblSchool", "FinancialCode", MaxLength:=50)>
    Public Property FinancialCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FinancialCode Value)"
            ' Same source order as DFENumber; the lookup column read is "FinancialCode".
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.FinancialCode
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of String)("FinancialCode")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing assignments are dropped here too, so a binding that pushes Nothing leaves
            ' the stored code as it was.
            If value IsNot Nothing Then
                Dim oldValue = Me.ItemModel.FinancialCode
                If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.FinancialCode, value, "FinancialCode") Then
                    RaisePropertyChanged("FinancialCode")
                End If
                PropertyModified(Of String)("FinancialCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FinancialCode_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("FinancialCode", Label) = False Then
                Label = EnsembleViewModel.GetTextString("FinancialCode", "Financial Code")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property FinancialCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinancialCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' ReadOnly mode hides this field when FinancialCode is Nothing or "",
                        ' using the same Visual Basic string comparison.
                        If FinancialCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property FinancialCode_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("FinancialCode")
            If Tip = "" Then Tip = "Enter FinancialCode"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' Gives the display text for the one-character BillingMethod code. A user formatter gets first
    ''' refusal through UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Formatted As String
        Get
            Dim Value As String = ""
            ' When UserGetFormattedValue returns True, Value already holds its text and the
            ' built-in code mapping is skipped.
            If UserGetFormattedValue("BillingMethod", Value) = False Then
                If BillingMethod Is Nothing Then
                    Value = ""
                Else
                    ' Only two codes are mapped: "E" becomes "Invoiced" and "I" becomes
                    ' "Internal". Any other code, including "" or a lower-case "e", formats as "".
                    ' Adding a code means adding a Case here.
                    Select Case BillingMethod
                        Case "E"
                            Value = "Invoiced"

                        Case "I"
                            Value = "Internal"

                        Case Else
                            Value = ""
                    End Select
                End If
            End If
            Return Value
        End Get
    End Property

    <VSEditor("tblSchool", "BillingMethod", MaxLength:=1)>
    Public Property BillingMethod As String
        Get
            ' Design mode returns "E", so a designer bound to BillingMethod_Formatted shows
            ' "Invoiced".
            If Bootstrapper.isDesignMode Then Return "E"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.BillingMethod
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of String)("BillingMethod")
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing assignment is ignored and the stored code
            ' is kept.
            If value IsNot Nothing Then
                Dim oldValue = Me.ItemModel.BillingMethod
                If MyBase.ChangePropertyValue(Of String)(Me.ItemModel.BillingMethod, value, "BillingMethod") Then
                    RaisePropertyChanged("BillingMethod")
                    ' BillingMethod_Formatted is derived from BillingMethod, so it is notified
                    ' alongside it. Without this line, a bound display would keep showing the old
                    ' text after a change from "E" to "I".
                    RaisePropertyChanged("BillingMethod_Formatted")
                End If
                PropertyModified(Of String)("BillingMethod", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BillingMethod_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("BillingMethod", Label) = False Then
                Label = EnsembleViewModel.GetTextString("BillingMethod", "Billing Method")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property BillingMethod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Hidden in ReadOnly mode when BillingMethod is Nothing or "". A code that
                        ' formats as "", for example "X", still counts as non-empty and stays
                        ' visible.
                        If BillingMethod = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property BillingMethod_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("BillingMethod")
            If Tip = "" Then Tip = "Enter BillingMethod"
            Return Tip
        End Get
    End Property

    <VSEditor("tblSchool", "Area")>
    Public Property Area As System.Nullable(Of Guid)
        Get
            ' The nullable link returns a fixed Guid in design mode, so HasValue is True there and
            ' the _IsChecked and _Visible companions behave as if a link exists.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When ItemModel is loaded but has no Area, the getter returns an empty value at once
            ' and does not consult LKSchoolViewModel. The lookup row is used only when ItemModel
            ' is Nothing.
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Area.HasValue Then
                    Return Me.ItemModel.Area
                Else
                    Return Nothing
                End If
            End If
            ' The lookup column is read as Guid?, so a missing area in the lookup row also comes
            ' back without a value.
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of Guid?)("Area")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Like the other setters, this needs a loaded ItemModel. Assigning Nothing clears the
            ' link, which is how Area_IsChecked unchecks it.
            Dim oldValue = Me.ItemModel.Area
            If MyBase.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.Area, value, "Area") Then
                RaisePropertyChanged("Area")
            End If
            PropertyModified(Of System.Nullable(Of Guid))("Area", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Area_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Area", Label) = False Then
                Label = EnsembleViewModel.GetTextString("Area", "Area")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view over the optional Area link: it is checked exactly when Area has a value.
    ''' </summary>
    Public Property Area_IsChecked As Boolean
        Get
            Return Me.Area.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is captured before any change so that PropertyModified reports the
            ' state before this assignment.
            Dim oldValue = Me.Area.HasValue
            ' Unchecking clears Area through its own setter, which raises Area's own
            ' notifications.
            If value = False Then
                Me.Area = Nothing
            Else
                ' Checking with an empty AvailableAreaLK shows a message and leaves Area unset.
                ' The getter therefore still reports False, even though True was assigned.
                If AvailableAreaLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
                Else
                    ' Otherwise the first entry of AvailableAreaLK is selected through
                    ' Area_AreaLK. For example, with entries North and South, checking the box
                    ' picks North.
                    Area_AreaLK = AvailableAreaLK.First()
                    RaisePropertyChanged("Area_AreaLK")
                End If
            End If
            ' Both notifications are raised on every assignment, including the no-lookup case. A
            ' bound checkbox then re-reads the getter and reverts to unchecked when nothing was
            ' selected.
            RaisePropertyChanged("Area_IsChecked")
            RaisePropertyChanged("Area_Visible")
            ' The recorded key is "Area_IsChecked", separate from the "Area" change that the
            ' setter may already have recorded.
            PropertyModified(Of Boolean)("Area_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In ReadOnly mode the field is hidden when the link has no value; in
                        ' other modes it is always shown.
                        If Area.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property Area_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Area")
            If Tip = "" Then Tip = "Enter Area"
            Return Tip
        End Get
    End Property

    ''' <summary>
    ''' SchoolType is a non-nullable Guid, so it has no _IsChecked companion and no empty state to
    ''' hide on.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolType")>
    Public Property SchoolType As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SchoolType
            ' The lookup column is read as a plain Guid, matching the non-nullable property type.
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of Guid)("SchoolType")
        End Get
        Set(value As Guid)
            Dim oldValue = Me.ItemModel.SchoolType
            If MyBase.ChangePropertyValue(Of Guid)(Me.ItemModel.SchoolType, value, "SchoolType") Then
                RaisePropertyChanged("SchoolType")
            End If
            ' This call is made even when the value is unchanged, mirroring the other setters.
            PropertyModified(Of Guid)("SchoolType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("SchoolType", Label) = False Then
                Label = EnsembleViewModel.GetTextString("SchoolType", "School Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property SchoolType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' With no user override, SchoolType is visible in both ReadOnly and editable
                    ' view modes, because a non-nullable Guid never looks empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolType_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("SchoolType")
            If Tip = "" Then Tip = "Enter SchoolType"
            Return Tip
        End Get
    End Property

    <VSEditor("tblSchool", "LocalAuthority")>
    Public Property LocalAuthority As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The same ItemModel-first rule as Area applies: a loaded model with no authority
            ' returns empty without reading the lookup row.
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LocalAuthority.HasValue Then
                    Return Me.ItemModel.LocalAuthority
                Else
                    Return Nothing
                End If
            End If
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of Guid?)("LocalAuthority")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Assigning Nothing here is what LocalAuthority_IsChecked uses to clear the link.
            Dim oldValue = Me.ItemModel.LocalAuthority
            If MyBase.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.LocalAuthority, value, "LocalAuthority") Then
                RaisePropertyChanged("LocalAuthority")
            End If
            PropertyModified(Of System.Nullable(Of Guid))("LocalAuthority", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("LocalAuthority", Label) = False Then
                Label = EnsembleViewModel.GetTextString("LocalAuthority", "Local Authority")
            End If
            Return Label
        End Get
    End Property

    Public Property LocalAuthority_IsChecked As Boolean
        Get
            Return Me.LocalAuthority.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is read before any change, for PropertyModified.
            Dim oldValue = Me.LocalAuthority.HasValue
            If value = False Then
                Me.LocalAuthority = Nothing
            Else
                ' Checking with no local authorities defined only shows a message. LocalAuthority
                ' stays empty, so the checkbox reads back as unchecked.
                If AvailableLocalAuthorityLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & LocalAuthority_Label, "No 'Local Authoritys' found. Please close this form and define at least one 'Local Authority' in order to select this option")
                Else
                    ' The first entry of AvailableLocalAuthorityLK becomes the selection through
                    ' LocalAuthority_LocalAuthorityLK.
                    LocalAuthority_LocalAuthorityLK = AvailableLocalAuthorityLK.First()
                    RaisePropertyChanged("LocalAuthority_LocalAuthorityLK")
                End If
            End If
            ' Notifying _Visible lets ReadOnly views re-evaluate hiding after the link is cleared
            ' or set.
            RaisePropertyChanged("LocalAuthority_IsChecked")
            RaisePropertyChanged("LocalAuthority_Visible")
            PropertyModified(Of Boolean)("LocalAuthority_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LocalAuthority_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A ReadOnly view hides the field when no local authority is linked.
                        If LocalAuthority.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("LocalAuthority")
            If Tip = "" Then Tip = "Enter LocalAuthority"
            Return Tip
        End Get
    End Property

    <VSEditor("tblSchool", "Ward")>
    Public Property Ward As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Ward follows the same source order as Area: a loaded ItemModel decides, and the
            ' lookup row is consulted only without one.
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Ward.HasValue Then
                    Return Me.ItemModel.Ward
                Else
                    Return Nothing
                End If
            End If
            If Me.LKSchoolViewModel IsNot Nothing Then Return Me.LKSchoolViewModel.GetValue(Of Guid?)("Ward")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Guid))
            ' A loaded ItemModel is required here. Nothing clears the ward link.
            Dim oldValue = Me.ItemModel.Ward
            If MyBase.ChangePropertyValue(Of System.Nullable(Of Guid))(Me.ItemModel.Ward, value, "Ward") Then
                RaisePropertyChanged("Ward")
            End If
            PropertyModified(Of System.Nullable(Of Guid))("Ward", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Ward_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Ward", Label) = False Then
                Label = EnsembleViewModel.GetTextString("Ward", "Ward")
            End If
            Return Label
        End Get
    End Property

    Public Property Ward_IsChecked As Boolean
        Get
            Return Me.Ward.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is recorded before the change so PropertyModified sees the prior
            ' state.
            Dim oldValue = Me.Ward.HasValue
            If value = False Then
                Me.Ward = Nothing
            Else
                ' With no wards available, the user is told to define one, and Ward stays empty.
                If AvailableWardLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Ward_Label, "No 'Wards' found. Please close this form and define at least one 'Ward' in order to select this option")
                Else
                    ' Otherwise the first ward in AvailableWardLK is chosen through Ward_WardLK,
                    ' and the selection change is announced under "Ward_WardLK".
                    Ward_WardLK = AvailableWardLK.First()
                    RaisePropertyChanged("Ward_WardLK")
                End If
            End If
            ' Both notifications are raised on every path, so a checkbox that could not be checked
            ' is redrawn as unchecked.
            RaisePropertyChanged("Ward_IsChecked")
            RaisePropertyChanged("Ward_Visible")
            PropertyModified(Of Boolean)("Ward_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Ward_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A ReadOnly view hides the Ward field when no ward is linked; editable
                        ' modes always show it.
                        If Ward.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property Ward_ToolTip As String
        Get
            Dim Tip As String = Me.UserDefinedToolTip("Ward")
            If Tip = "" Then Tip = "Enter Ward"
            Return Tip
        End Get
    End Property


End Class
