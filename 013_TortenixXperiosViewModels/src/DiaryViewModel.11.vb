' Exposes read-only display fields on the diary view model that are drawn from three related
' lookup objects: assessment, centre and consultation event booking. Most fields come as a group
' of getters. A value getter reads the lookup with null propagation and returns a fixed value in
' design mode. A _Label getter asks UserGetLabelDsc for an override before falling back to
' XperiosLanguage.GetLanguageString. A _Visible getter asks UserCodeCheckVisibility first and,
' when no rule is given, lets ViewMode decide. The visibility getters call the value getters, so
' each read recomputes visibility from the lookup data current at that moment.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Core.Collections
Imports Tortenix.Xperios.DataProxy.BusinessObjects
Imports System.Threading
Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility decide outright, and only Notspecified lets
    ''' ViewMode decide. With no rule in lookup view, a NoOfPupils of 0 gives False and 12 gives
    ''' True. In any other view mode even 0 stays visible.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_NoOfPupils_Visible As Boolean
        Get
            Dim rVal As Boolean
            ' The key passed here is the property name without the _Visible suffix, and every
            ' visibility getter below follows the same naming.
            Select Case UserCodeCheckVisibility("ActivityPlanYear_NoOfPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Lookup view is the only mode that tests the value; every other view mode
                    ' falls through to True.
                    If ViewMode = ViewModes.LookupView Then
                        If ActivityPlanYear_NoOfPupils = 0 Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                ' Reached by any CheckVisibilityEnum value other than Hide, Show and Notspecified,
                ' and the field is then hidden.
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblAssessment and its AssessmentCode column and gives a maximum length
    ''' of 10 characters.
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentCode", MaxLength:=10)>
    Public ReadOnly Property Assessment_AssessmentCode As String
        Get
            ' In design mode the fixed text is returned and Assessment_AssessmentLK is not read at
            ' all.
            If Bootstrapper.IsDesignMode Then
                Return "(AssessmentCode Value)"
            End If
            ' The null-conditional gives Nothing when no assessment lookup is loaded, so callers
            ' and the visibility check below must accept a null string.
            Return Assessment_AssessmentLK?.AssessmentCode
        End Get
    End Property
    Public ReadOnly Property Assessment_AssessmentCode_Label As String
        Get
            ' Starts empty and is passed to UserGetLabelDsc; when that call returns True, whatever
            ' text holds afterwards becomes the label.
            Dim text = ""
            ' The override key is the prefixed property name, so the same column can carry
            ' different captions under different lookups.
            If (Not UserGetLabelDsc("Assessment_AssessmentCode", text)) Then
                ' Fallback caption: the language lookup is keyed by the bare column name, not the
                ' prefixed key used for the override, and gets a readable caption as its second
                ' argument.
                text = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property Assessment_AssessmentCode_Visible As Boolean
        Get
            Dim rVal As Boolean
            ' Hide forces False and Show forces True, whatever the code value is and whatever the
            ' view mode.
            Select Case UserCodeCheckVisibility("Assessment_AssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' In Visual Basic, a Nothing string compares equal to "". As a result, a
                        ' missing assessment lookup and an empty code both hide the field in
                        ' lookup view, while a code such as "A1" shows it.
                        If Assessment_AssessmentCode = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    ' Any unlisted enum value hides the field rather than showing it.
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Maps to the Position column of tblAssessment; the integer fields in this file pass no
    ''' MaxLength.
    ''' </summary>
    <VSEditor("tblAssessment", "Position")>
    Public ReadOnly Property Assessment_Position As Integer
        Get
            ' Design mode returns 1, which is non-zero, so Assessment_Position_Visible gives True
            ' there in lookup view when no rule applies.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' If(..., 0) turns a missing lookup into 0, so the visibility check cannot tell a
            ' missing record from a stored 0.
            Return If(Assessment_AssessmentLK?.Position, 0)
        End Get
    End Property
    Public ReadOnly Property Assessment_Position_Label As String
        Get
            Dim text = ""
            ' The override is tried under Assessment_Position, and the language fallback is tried
            ' under the bare key Position.
            If (Not UserGetLabelDsc("Assessment_Position", text)) Then
                text = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property Assessment_Position_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("Assessment_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' Zero counts as empty. A Position of 0, whether stored or from a missing
                        ' lookup, hides the field in lookup view, while 3 shows it.
                        If Assessment_Position = 0 Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Maps to the AssessmentValue column of tblAssessment.
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentValue")>
    Public ReadOnly Property Assessment_AssessmentValue As Integer
        Get
            ' The fixed design-mode value 1 keeps the field visible in lookup view when no rule is
            ' set.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A null lookup or a null AssessmentValue both collapse to 0 through If(..., 0).
            Return If(Assessment_AssessmentLK?.AssessmentValue, 0)
        End Get
    End Property
    Public ReadOnly Property Assessment_AssessmentValue_Label As String
        Get
            Dim text = ""
            ' The label comes from UserGetLabelDsc when that call returns True; otherwise the
            ' language string keyed AssessmentValue is used.
            If (Not UserGetLabelDsc("Assessment_AssessmentValue", text)) Then
                text = XperiosLanguage.GetLanguageString("AssessmentValue", "Assessment Value")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property Assessment_AssessmentValue_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("Assessment_AssessmentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' An AssessmentValue of 0 is hidden in lookup view, and a value such as 5
                        ' is shown; outside lookup view both are shown.
                        If Assessment_AssessmentValue = 0 Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Maps to the NQEQUIV column of tblAssessment; the name is used as it stands throughout.
    ''' </summary>
    <VSEditor("tblAssessment", "NQEQUIV")>
    Public ReadOnly Property Assessment_NQEQUIV As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A missing lookup yields 0 here, which hides the field in lookup view through
            ' Assessment_NQEQUIV_Visible.
            Return If(Assessment_AssessmentLK?.NQEQUIV, 0)
        End Get
    End Property
    Public ReadOnly Property Assessment_NQEQUIV_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("Assessment_NQEQUIV", text)) Then
                ' The language key and the caption given to GetLanguageString are both NQEQUIV.
                text = XperiosLanguage.GetLanguageString("NQEQUIV", "NQEQUIV")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property Assessment_NQEQUIV_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("Assessment_NQEQUIV")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' Zero hides the field in lookup view; any non-zero value, positive or
                        ' negative, shows it.
                        If Assessment_NQEQUIV = 0 Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' The fallback key Archive is the same one CentreID_Archive_Label uses, so both read one
    ''' language string unless each is overridden under its own prefixed key.
    ''' </summary>
    Public ReadOnly Property Assessment_Archive_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("Assessment_Archive", text)) Then
                text = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property Assessment_Archive_Visible As Boolean
        Get
            Dim rVal As Boolean
            ' Only a rule from UserCodeCheckVisibility can hide the archive field; no value is
            ' read in this getter.
            Select Case UserCodeCheckVisibility("Assessment_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select Case has only a Case Else, so every view mode, lookup view
                    ' included, shows the field when no rule is given.
                    Select Case ViewMode
                        Case Else
                            rVal = True
                    End Select
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' The attribute refers to tblContact, yet the value is read from CentreID_CentreLK; that
    ''' centre lookup object exposes the contact columns used below.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CentreID_ContactName As String
        Get
            ' Design mode returns fixed text and skips CentreID_CentreLK.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' Nothing when no centre lookup is loaded; the visibility getter treats that the same
            ' as an empty name.
            Return CentreID_CentreLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property CentreID_ContactName_Label As String
        Get
            Dim text = ""
            ' The override key is CentreID_ContactName, and the fallback key is the bare
            ' ContactName.
            If (Not UserGetLabelDsc("CentreID_ContactName", text)) Then
                text = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_ContactName_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' Nothing and "" compare equal in Visual Basic, so a missing centre lookup
                        ' hides the name in lookup view.
                        If CentreID_ContactName = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from the Area column of tblCentre; Nothing means either no centre lookup or no
    ''' area set on it.
    ''' </summary>
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property CentreID_Area As Guid?
        Get
            ' The design-mode value is a parsed non-null Guid, so HasValue is True and the field
            ' stays visible in lookup view.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional on a Guid? member keeps the result nullable, so nothing is
            ' converted or defaulted here.
            Return CentreID_CentreLK?.Area
        End Get
    End Property
    Public ReadOnly Property CentreID_Area_Label As String
        Get
            Dim text = ""
            ' Falls back to the language string keyed Area when no override label is found.
            If (Not UserGetLabelDsc("CentreID_Area", text)) Then
                text = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_Area_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' For Guid? fields the empty test is HasValue, not a comparison with zero
                        ' or "", so any non-null Guid counts as filled.
                        If (Not CentreID_Area.HasValue) Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from the Manager column of tblCentre, read through the same centre lookup as
    ''' Area.
    ''' </summary>
    <VSEditor("tblCentre", "Manager")>
    Public ReadOnly Property CentreID_Manager As Guid?
        Get
            ' Design mode returns a non-null parsed Guid without reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when there is no centre lookup or the lookup has no manager set.
            Return CentreID_CentreLK?.Manager
        End Get
    End Property
    Public ReadOnly Property CentreID_Manager_Label As String
        Get
            Dim text = ""
            ' Override first under CentreID_Manager, then the language string keyed Manager.
            If (Not UserGetLabelDsc("CentreID_Manager", text)) Then
                text = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_Manager_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' A manager with no value hides the field in lookup view; any value shows
                        ' it, and other view modes always show it when no rule is set.
                        If (Not CentreID_Manager.HasValue) Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Maps to the Email column of tblContact with a maximum length of 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CentreID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' Returns Nothing when the centre lookup is absent.
            Return CentreID_CentreLK?.Email
        End Get
    End Property
    Public ReadOnly Property CentreID_Email_Label As String
        Get
            Dim text = ""
            ' The fallback key Email is unprefixed, so other Email labels in the view model can
            ' share the same language entry.
            If (Not UserGetLabelDsc("CentreID_Email", text)) Then
                text = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_Email_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' An empty or missing email hides the field in lookup view.
                        If CentreID_Email = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Maps to the WorkEmail column of tblContact, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CentreID_WorkEmail As String
        Get
            ' The fixed design-mode text is non-empty, so the visibility check shows the field in
            ' lookup view.
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            ' Nothing when no centre lookup is loaded.
            Return CentreID_CentreLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CentreID_WorkEmail_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_WorkEmail", text)) Then
                text = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_WorkEmail_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' A missing lookup and a blank work email both hide the field in lookup
                        ' view.
                        If CentreID_WorkEmail = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Maps to the Mobile1 column of tblContact with a maximum length of 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property CentreID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            ' Read from CentreID_CentreLK with null propagation, like the other contact fields.
            Return CentreID_CentreLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property CentreID_Mobile1_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_Mobile1", text)) Then
                ' The language key Mobile1 is paired with the caption Mobile 1 for the fallback
                ' label.
                text = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_Mobile1_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' Hidden in lookup view when the number is empty or the centre lookup is
                        ' missing.
                        If CentreID_Mobile1 = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' First address line from tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' Nothing when no centre lookup is loaded.
            Return CentreID_CentreLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine1_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_AddressLine1", text)) Then
                text = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine1_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' Empty or missing address lines are hidden in lookup view and shown in
                        ' every other view mode.
                        If CentreID_AddressLine1 = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Second address line from tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            ' Can be Nothing when there is no centre lookup or no second line set on it.
            Return CentreID_CentreLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine2_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_AddressLine2", text)) Then
                text = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_AddressLine2_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' A blank second address line hides only this field; AddressLine1 is
                        ' tested on its own.
                        If CentreID_AddressLine2 = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Town from tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' Nothing when no centre lookup is loaded.
            Return CentreID_CentreLK?.Town
        End Get
    End Property
    Public ReadOnly Property CentreID_Town_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_Town", text)) Then
                text = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_Town_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' In lookup view an empty town is hidden; the check reads CentreID_Town
                        ' again on each call.
                        If CentreID_Town = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' County from tblContact, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' Nothing when the centre lookup is absent.
            Return CentreID_CentreLK?.County
        End Get
    End Property
    Public ReadOnly Property CentreID_County_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_County", text)) Then
                text = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_County_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' A missing or empty county hides the field in lookup view only.
                        If CentreID_County = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Postcode from tblContact, limited to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' Nothing when no centre lookup is loaded.
            Return CentreID_CentreLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property CentreID_PostCode_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_PostCode", text)) Then
                ' The fallback key PostCode is paired with the caption Post Code.
                text = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_PostCode_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.LookupView Then
                        ' A blank postcode hides the field in lookup view; other view modes show
                        ' it.
                        If CentreID_PostCode = "" Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Uses the same Archive language key as Assessment_Archive_Label; only the override key
    ''' CentreID_Archive differs.
    ''' </summary>
    Public ReadOnly Property CentreID_Archive_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("CentreID_Archive", text)) Then
                text = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property CentreID_Archive_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("CentreID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only a Case Else, the centre archive field is shown in every view mode
                    ' unless a rule hides it.
                    Select Case ViewMode
                        Case Else
                            rVal = True
                    End Select
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Reads the ConsultationEventSession column of tblConsultationEventBooking as a non-nullable
    ''' Guid.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ConsultationEventSession")>
    Public ReadOnly Property ConsultationEventBooking_ConsultationEventSession As Guid
        Get
            ' Design mode returns a parsed Guid and does not read the booking lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Reads the session through ConsultationEventBooking_ConsultationEventBookingLK with
            ' the null-conditional operator.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.ConsultationEventSession
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ConsultationEventSession_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("ConsultationEventBooking_ConsultationEventSession", text)) Then
                ' The fallback caption is built from the bare ConsultationEventSession key.
                text = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ConsultationEventSession_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The session value is never inspected here; without a rule the field is
                    ' visible in every view mode, lookup view included.
                    Select Case ViewMode
                        Case Else
                            rVal = True
                    End Select
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Contact reference on the booking, read as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "ContactID")>
    Public ReadOnly Property ConsultationEventBooking_ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Read from the same booking lookup as the other ConsultationEventBooking fields.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.ContactID
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ContactID_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("ConsultationEventBooking_ContactID", text)) Then
                ' The override key is ConsultationEventBooking_ContactID, and the fallback key is
                ' ContactID.
                text = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_ContactID_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test here, so the contact reference is shown in every view mode
                    ' unless a rule hides it.
                    Select Case ViewMode
                        Case Else
                            rVal = True
                    End Select
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Tuition applicant reference on the booking, read as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "TuitionApplicant")>
    Public ReadOnly Property ConsultationEventBooking_TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Goes through the booking lookup with null propagation, like the other booking
            ' fields.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.TuitionApplicant
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_TuitionApplicant_Label As String
        Get
            Dim text = ""
            If (Not UserGetLabelDsc("ConsultationEventBooking_TuitionApplicant", text)) Then
                ' The fallback label uses the TuitionApplicant key with the caption Tuition
                ' Applicant.
                text = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_TuitionApplicant_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility ignores the value; only Hide or an unlisted enum value removes
                    ' the field.
                    Select Case ViewMode
                        Case Else
                            rVal = True
                    End Select
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Session number on the booking, read as an Integer.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "SessionNo")>
    Public ReadOnly Property ConsultationEventBooking_SessionNo As Integer
        Get
            ' Design mode returns 1, so lookup view shows the field there when no rule applies.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Unlike the assessment integers, this return passes through no If(..., 0) default.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.SessionNo
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_SessionNo_Label As String
        Get
            Dim text = ""
            ' Override under ConsultationEventBooking_SessionNo, then the language string keyed
            ' SessionNo.
            If (Not UserGetLabelDsc("ConsultationEventBooking_SessionNo", text)) Then
                text = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return text
        End Get
    End Property
    Public ReadOnly Property ConsultationEventBooking_SessionNo_Visible As Boolean
        Get
            Dim rVal As Boolean
            Select Case UserCodeCheckVisibility("ConsultationEventBooking_SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' SessionNo is the only booking field in this file whose visibility depends on
                    ' its value.
                    If ViewMode = ViewModes.LookupView Then
                        ' A session number of 0 hides the field in lookup view, and 2 shows it.
                        If ConsultationEventBooking_SessionNo = 0 Then
                            rVal = False
                        Else
                            rVal = True
                        End If
                    Else
                        rVal = True
                    End If
                Case Else
                    rVal = False
            End Select
            Return rVal
        End Get
    End Property
    ''' <summary>
    ''' Booking date from tblConsultationEventBooking, read as a Date.
    ''' </summary>
    <VSEditor("tblConsultationEventBooking", "DateBooked")>
    Public ReadOnly Property ConsultationEventBooking_DateBooked As Date
        Get
            ' In design mode the string literal is returned and converted to Date by Visual
            ' Basic's implicit conversion.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' Reads DateBooked from the booking lookup with the null-conditional operator.
            Return ConsultationEventBooking_ConsultationEventBookingLK?.DateBooked
        End Get
    End Property
    ''' <summary>
    ''' Has no _Label or _Visible counterpart in this file; it gives the booking date as display
    ''' text.
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_DateBooked_Formatted As String
        Get
            ' Starts empty and is passed to UserGetFormattedValue; when that call returns True,
            ' whatever text then holds is returned unchanged.
            Dim text = ""
            ' The override is looked up under the unformatted property name
            ' ConsultationEventBooking_DateBooked.
            If (Not UserGetFormattedValue("ConsultationEventBooking_DateBooked", text)) Then
                ' The fallback format gives a two-digit day, an abbreviated month name and a
                ' two-digit year, so day 7 renders as 07. It uses CurrentUICulture, so the month
                ' abbreviation follows the UI language rather than CurrentCulture.
                text = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsultationEventBooking_DateBooked)
            End If
            Return text
        End Get
    End Property
End Class
