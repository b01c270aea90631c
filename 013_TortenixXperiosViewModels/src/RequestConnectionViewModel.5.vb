' Exposes the fields of the activity plan lookup held in ActivityPlan_ActivityPlanLK as read-only,
' bindable properties covering plan settings, activity, activity group, service type and debtor
' contact details. Each field comes as a group: a value property tagged with VSEditor naming its
' table and column, a _Label property that prefers a user-supplied caption over a language string,
' and usually a _Visible property. The _Visible property asks UserCodeCheckVisibility first and
' falls back to ViewMode. These getters keep no state of their own, so each read goes back to the
' lookup, ViewMode and Bootstrapper.IsDesignMode, and a replaced lookup shows up on the next read.
' When the lookup is Nothing, value properties yield Nothing, False or Guid.Empty instead of
' throwing.
Imports System.ComponentModel
Imports System.IO.MemoryMappedFiles
Imports System.Linq.Expressions
Imports System.Reflection.Metadata
Imports Microsoft.VisualBasic.ApplicationServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Microsoft.Win32
Imports Tortenix.Xperios.Models
Imports System.Text.Json.Serialization
Imports Azure.Core
Imports SkiaSharp
Imports Tortenix.Xperios.Client
Imports System.Text.Json
Imports HtmlAgilityPack
Imports VelneNor.SDK
Imports Azure.Storage.Blobs
Imports System.Text.Encodings.Web
Imports System.Text.Unicode
Imports VelneNor
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.ViewModels.MainFormBaseViewModel
Imports Tortenix.Xperios.ViewModels.OpenFileResultViewModel

Partial Public Class RequestConnectionViewModel

#Region "Plan - LKActivityPlan"

    ''' <summary>
    ''' Audition is copied straight from the lookup as a nullable Guid, and the VSEditor arguments
    ''' tie it to the Audition column of tblActivityPlan.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition As Nullable(Of Guid)
        Get
            ' In design mode the lookup is never read and a fixed Guid is returned, so a designer
            ' surface can bind and render this field with no plan loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional makes the result Nothing when ActivityPlan_ActivityPlanLK is
            ' Nothing, and the visibility rule below treats that as an empty field.
            Return ActivityPlan_ActivityPlanLK?.Audition
        End Get
    End Property
    ''' <summary>
    ''' Caption for the Audition field, worked out again on every read.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Audition_Label As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption through dsc. Only when
            ' it returns False is dsc replaced by XperiosLanguage.GetLanguageString, called with
            ' the key "Audition" and the default text "Audition". When it returns True, dsc is
            ' returned as it stands.
            If UserGetLabelDsc("ActivityPlan_Audition", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the Audition field is shown, in three steps. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright, Notspecified defers to ViewMode, and any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Audition_Visible As Boolean
        Get
            ' The key passed is the full property name, so user code addresses this field by that
            ' exact string, the same one the label uses.
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_Audition")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Only ListModify looks at the value, and every other view mode shows the
                    ' field even when the plan has no Audition. Example: with Notspecified,
                    ' ListModify and a Nothing lookup, Audition is Nothing, HasValue is False, and
                    ' the getter returns False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            ' This re-reads ActivityPlan_Audition, so in design mode the fixed
                            ' Guid counts as a value and the field stays visible.
                            If Not ActivityPlan_Audition.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Reached only for enum values other than the three handled above, and such values
                ' hide the field rather than show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' EventID follows the Audition pattern: a nullable Guid from the lookup, a fixed Guid in
    ''' design mode, and Nothing when ActivityPlan_ActivityPlanLK is Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.EventID
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EventID_Label As String
        Get
            Dim dsc As String = ""
            ' The default caption is "Event ID" with a space, while the language key is "EventID".
            If UserGetLabelDsc("ActivityPlan_EventID", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same three-step rule as the Audition visibility: in ListModify, a plan without an EventID,
    ''' or no plan at all, hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EventID_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_EventID")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If Not ActivityPlan_EventID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ExamSession is another nullable Guid column of tblActivityPlan, read through the lookup with
    ''' the same design-mode and Nothing handling as Audition.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.ExamSession
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ExamSession_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_ExamSession", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In ListModify the field is hidden exactly when ActivityPlan_ExamSession has no value. All
    ''' other modes show it unless user code returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ExamSession_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_ExamSession")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If Not ActivityPlan_ExamSession.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' LinkedToTerms is a plain Boolean, and If(..., False) turns a missing lookup into False, so
    ''' callers never see an empty value.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ActivityPlan_ActivityPlanLK?.LinkedToTerms, False)
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_LinkedToTerms", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Because LinkedToTerms can never be empty, both ViewMode branches return True. With
    ''' Notspecified the field is always shown, and only Hide or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' IgnoreBankHolidays is reduced to False the same way as LinkedToTerms, both in design mode
    ''' and when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional produces a nullable Boolean that If collapses to False, so a
            ' missing lookup reads exactly like a plan with the flag off.
            Return If(ActivityPlan_ActivityPlanLK?.IgnoreBankHolidays, False)
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the LinkedToTerms rule: visible regardless of ViewMode unless user code returns Hide
    ''' or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_IgnoreBankHolidays")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' LedgerCode is exposed as a non-nullable Guid, and If(...) substitutes Guid.Empty when the
    ''' lookup yields Nothing, so the property never lacks a value.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public ReadOnly Property ActivityPlan_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ActivityPlan_ActivityPlanLK?.LedgerCode, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LedgerCode_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_LedgerCode", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Since LedgerCode never lacks a value, ListModify makes no emptiness test and shows the field
    ''' even when the lookup is Nothing.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LedgerCode_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_LedgerCode")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' VATCode goes back to the nullable Guid pattern, so Nothing passes through when there is no
    ''' lookup.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VATCode")>
    Public ReadOnly Property ActivityPlan_VATCode As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VATCode_Label As String
        Get
            Dim dsc As String = ""
            ' Both the key and the default text are "VATCode", with no space, unlike most other
            ' default captions here.
            If UserGetLabelDsc("ActivityPlan_VATCode", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In ListModify the field is hidden when ActivityPlan_VATCode has no value; with Notspecified
    ''' in any other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VATCode_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_VATCode")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If Not ActivityPlan_VATCode.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ActivityDsc is tagged to tblActivity rather than tblActivityPlan, with MaxLength 100, yet it
    ''' is read from the same lookup object, and a missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As String
        Get
            ' In design mode this returns fixed text in place of a lookup read, so the designer
            ' shows a filled-in field.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
            Return ActivityPlan_ActivityPlanLK?.ActivityDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityDsc", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The ListModify test compares with "" using Visual Basic string equality, where Nothing
    ''' equals the empty string. So both a missing lookup and an empty description hide the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            ' Example: the lookup is Nothing, so ActivityPlan_ActivityDsc is
                            ' Nothing, Nothing = "" is True, and the getter returns False. A value
                            ' of only spaces is not equal to "" and stays visible.
                            If ActivityPlan_ActivityDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ActivityGroupDsc maps to tblActivityGroup with MaxLength 30 and is read from the lookup the
    ''' same way as ActivityDsc.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"
            Return ActivityPlan_ActivityPlanLK?.ActivityGroupDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same string rule as ActivityDsc: in ListModify, either Nothing or "" hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_ActivityGroupDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ServiceTypeDsc maps to tblServiceType with MaxLength 100 and is Nothing when there is no
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return ActivityPlan_ActivityPlanLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ListModify when the service type description is Nothing or empty, following the
    ''' ActivityDsc rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_ServiceTypeDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ServiceTypeCategory is a nullable Byte: design mode returns CByte(1), and a missing lookup
    ''' yields Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As Nullable(Of Byte)
        Get
            If Bootstrapper.IsDesignMode Then Return CByte(1)
            Return ActivityPlan_ActivityPlanLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable Guid fields, this rule never checks HasValue, so a category with no
    ''' value is still shown in ListModify.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Plan - Debtor"
    ''' <summary>
    ''' DebtorIndividual is a nullable Boolean from tblContact. Design mode returns False, but with
    ''' no lookup the result is Nothing rather than False, because no If(...) fallback is applied.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As Nullable(Of Boolean)
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ActivityPlan_ActivityPlanLK?.DebtorIndividual
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorIndividual", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test in ListModify, so the field is shown whether DebtorIndividual is
    ''' True, False or Nothing, unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorFirstName maps to tblContact with MaxLength 30 and is read from the activity plan
    ''' lookup, not from a separate contact object.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorFirstName
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label As String
        Get
            Dim dsc As String = ""
            ' The language key and the default caption both carry the Debtor prefix, while the
            ' design-mode text above leaves it out.
            If UserGetLabelDsc("ActivityPlan_DebtorFirstName", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In ListModify a Nothing or empty first name hides the field, through the Visual Basic string
    ''' comparison described for ActivityDsc.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorFirstName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorLastName has MaxLength 30 and the same lookup read and Nothing handling as
    ''' DebtorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorLastName
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorLastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLastName", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same ListModify rule as the first name: the field is hidden when the last name is Nothing or
    ''' "".
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorLastName")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorLastName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorContactName allows up to 100 characters by its VSEditor tag, longer than the first and
    ''' last name columns.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorContactName
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorContactName", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ListModify when the contact name is Nothing or empty. The first and last names are
    ''' judged separately, so one may show while another hides.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorContactName")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorContactName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorAddressLine1 has MaxLength 50 and is read from the lookup, giving Nothing when
    ''' ActivityPlan_ActivityPlanLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorAddressLine1
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorAddressLine1 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property, the lookup member, the label key and the user-code key all use the name
    ''' DebtorAddressLin2, so a rename has to change all four together to keep user overrides
    ''' working.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorAddressLin2
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorAddressLin2 = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorTown has MaxLength 50 and is read through the lookup, giving Nothing when the lookup
    ''' is absent.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorTown
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorTown", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ListModify when the town is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorTown")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorTown = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorPostCode allows 10 characters by its VSEditor tag and is Nothing when there is no
    ''' lookup.
    ''' </summary>
    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorPostCode
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorPostCode", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ListModify when the post code is Nothing or empty, though an explicit Show from
    ''' user code overrides this.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
        Get
            Dim VisibleActive = UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
            Select Case VisibleActive
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListModify
                            If ActivityPlan_DebtorPostCode = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DebtorLandLine1 has MaxLength 20 and is read from the lookup like the other debtor text
    ''' fields. Design mode returns fixed text without touching the lookup.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorLandLine1
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLandLine1", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")
            Return dsc
        End Get
    End Property

#End Region

End Class
