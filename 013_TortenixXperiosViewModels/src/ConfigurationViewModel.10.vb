' Exposes configuration settings held on ItemModel as bindable view-model properties, each with
' companion label, visibility and tooltip properties for an editor screen. Each main getter
' returns a fixed sample value in design mode, the model's value when a model is loaded, and a
' type default otherwise. Each setter hands the new value to ChangePropertyValue and raises
' PropertyChanged only when that call returns True. It then calls PropertyModified with the value
' captured before the change. The companions first ask user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip) and fall back to XperiosLanguage strings keyed by
' the property name. The installment option also has a formatted form that turns its one-letter
' code into readable text.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Reflection.Emit
Imports System.Runtime.InteropServices.Marshalling
Imports System.Text.Json.Serialization
Imports System.Security.Cryptography
Imports System.Text.Json
Imports System.Net.Mime
Imports VelneNor
Imports SkiaSharp
Imports HtmlAgilityPack
Imports Xperios.ClientCore.ModelEvents
Imports Xperios.ClientCore.ModelParams

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Boolean setting read from and written to ItemModel. The VSEditor attribute tags it with the
    ''' tblConfiguration name and its field name, and all the companion properties below use that
    ''' same field name as their key.
    ''' </summary>
    <VSEditor("tblConfiguration", "HideAdminNamesOnMessages")>
    Public Property HideAdminNamesOnMessages() As Boolean
        Get
            ' The design-mode check comes before any use of ItemModel, so a designer gets the
            ' sample value False without a model being loaded.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' With no model loaded, the getter returns False instead of failing, so bindings
                ' can read it before a record arrives.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HideAdminNamesOnMessages
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the whole assignment is dropped: nothing is stored, raised or
            ' recorded.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' the model held before this assignment, not the new one.
                Dim preValue As Boolean = ItemModel.HideAdminNamesOnMessages
                ' ChangePropertyValue gets the model property, the new value and the field name.
                ' Its Boolean result alone decides whether PropertyChanged is raised, so an
                ' assignment it reports as unchanged notifies no binding.
                If ChangePropertyValue(ItemModel.HideAdminNamesOnMessages, value, "HideAdminNamesOnMessages") Then
                    RaisePropertyChanged("HideAdminNamesOnMessages")
                End If
                ' Sits outside the If, so PropertyModified runs on every assignment made while a
                ' model is loaded, including those that raised no notification.
                PropertyModified("HideAdminNamesOnMessages", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance to supply the caption through result. Only when it
    ''' returns False is the language string looked up under the field name, with the English text
    ''' as the default.
    ''' </summary>
    Public ReadOnly Property HideAdminNamesOnMessages_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("HideAdminNamesOnMessages", result) = false Then
                Return XperiosLanguage.GetLanguageString("HideAdminNamesOnMessages", "Hide Admin Names On Messages")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility is a three-step decision: the user-code hook's Hide or Show wins outright,
    ''' Notspecified falls through to the view-mode rules, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property HideAdminNamesOnMessages_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("HideAdminNamesOnMessages")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Both view-mode branches return True here, so when the hook is silent this field
                ' is shown in every view mode.
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            Return True
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip key is the field name plus _ToolTip, so it stays separate from the label key,
    ''' which is the bare field name.
    ''' </summary>
    Public ReadOnly Property HideAdminNamesOnMessages_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("HideAdminNamesOnMessages")
            ' VB string equality treats Nothing as equal to "", so a hook that returns Nothing
            ' also falls back to the language string.
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("HideAdminNamesOnMessages_ToolTip", "Enter Hide Admin Names On Messages")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting following the same getter, setter and companion pattern as
    ''' HideAdminNamesOnMessages, keyed by HideDBSCheckRef.
    ''' </summary>
    <VSEditor("tblConfiguration", "HideDBSCheckRef")>
    Public Property HideDBSCheckRef() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HideDBSCheckRef
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Assignments are ignored while ItemModel is Nothing.
            If ItemModel IsNot Nothing Then
                Dim preValue As Boolean = ItemModel.HideDBSCheckRef
                ' Notification depends only on ChangePropertyValue returning True.
                ' PropertyModified below is still called when it returns False.
                If ChangePropertyValue(ItemModel.HideDBSCheckRef, value, "HideDBSCheckRef") Then
                    RaisePropertyChanged("HideDBSCheckRef")
                End If
                PropertyModified("HideDBSCheckRef", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A caption from the hook overrides the language string; otherwise the field name is the
    ''' lookup key.
    ''' </summary>
    Public ReadOnly Property HideDBSCheckRef_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("HideDBSCheckRef", result) = false Then
                Return XperiosLanguage.GetLanguageString("HideDBSCheckRef", "Hide DBSCheck Ref")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch yields True in every view mode, so only the hook can hide this
    ''' field.
    ''' </summary>
    Public ReadOnly Property HideDBSCheckRef_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("HideDBSCheckRef")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            Return True
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing hook result falls back to the language default.
    ''' </summary>
    Public ReadOnly Property HideDBSCheckRef_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("HideDBSCheckRef")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("HideDBSCheckRef_ToolTip", "Enter Hide DBSCheck Ref")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting keyed by HidePortalFinancials; False is returned both in design mode and
    ''' when no model is loaded.
    ''' </summary>
    <VSEditor("tblConfiguration", "HidePortalFinancials")>
    Public Property HidePortalFinancials() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HidePortalFinancials
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' preValue is read from the model before the change and handed to PropertyModified
            ' after it, whether or not a notification was raised.
            If ItemModel IsNot Nothing Then
                Dim preValue As Boolean = ItemModel.HidePortalFinancials
                If ChangePropertyValue(ItemModel.HidePortalFinancials, value, "HidePortalFinancials") Then
                    RaisePropertyChanged("HidePortalFinancials")
                End If
                PropertyModified("HidePortalFinancials", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the hook when it reports success, else from XperiosLanguage under the
    ''' field name.
    ''' </summary>
    Public ReadOnly Property HidePortalFinancials_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("HidePortalFinancials", result) = false Then
                Return XperiosLanguage.GetLanguageString("HidePortalFinancials", "Hide Portal Financials")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. Without a hook decision the field shows in every view mode, and
    ''' unrecognised enum values hide it.
    ''' </summary>
    Public ReadOnly Property HidePortalFinancials_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("HidePortalFinancials")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            Return True
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the _ToolTip-suffixed language key when the hook returns "" or Nothing.
    ''' </summary>
    Public ReadOnly Property HidePortalFinancials_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("HidePortalFinancials")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("HidePortalFinancials_ToolTip", "Enter Hide Portal Financials")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting keyed by IncludeTeacherTitleOnPupilReports, read straight from ItemModel
    ''' outside design mode.
    ''' </summary>
    <VSEditor("tblConfiguration", "IncludeTeacherTitleOnPupilReports")>
    Public Property IncludeTeacherTitleOnPupilReports() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IncludeTeacherTitleOnPupilReports
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The model reference is checked before preValue is read, so no member access happens
            ' on a missing model.
            If ItemModel IsNot Nothing Then
                Dim preValue As Boolean = ItemModel.IncludeTeacherTitleOnPupilReports
                If ChangePropertyValue(ItemModel.IncludeTeacherTitleOnPupilReports, value, "IncludeTeacherTitleOnPupilReports") Then
                    RaisePropertyChanged("IncludeTeacherTitleOnPupilReports")
                End If
                PropertyModified("IncludeTeacherTitleOnPupilReports", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label lookup uses the same key as the property, so one language entry serves both the
    ''' field name and its caption.
    ''' </summary>
    Public ReadOnly Property IncludeTeacherTitleOnPupilReports_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("IncludeTeacherTitleOnPupilReports", result) = false Then
                Return XperiosLanguage.GetLanguageString("IncludeTeacherTitleOnPupilReports", "Include Teacher Title On Pupil Reports")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no hook decision the field is always visible; only Hide or an unlisted enum value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property IncludeTeacherTitleOnPupilReports_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("IncludeTeacherTitleOnPupilReports")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            Return True
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook's tooltip wins over the language default whenever it is non-empty.
    ''' </summary>
    Public ReadOnly Property IncludeTeacherTitleOnPupilReports_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("IncludeTeacherTitleOnPupilReports")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("IncludeTeacherTitleOnPupilReports_ToolTip", "Enter Include Teacher Title On Pupil Reports")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Integer setting. The design-mode sample is 1 while a missing model yields 0, and that
    ''' difference matters to the visibility rule below.
    ''' </summary>
    <VSEditor("tblConfiguration", "IndividualInvoiceDueDays")>
    Public Property IndividualInvoiceDueDays() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IndividualInvoiceDueDays
                Else
                    Return 0
                End If
            End If
        End Get
        Set(value As Integer)
            ' The incoming Integer needs no null check, so only the model reference guards the
            ' assignment.
            If ItemModel IsNot Nothing Then
                Dim preValue As Integer = ItemModel.IndividualInvoiceDueDays
                If ChangePropertyValue(ItemModel.IndividualInvoiceDueDays, value, "IndividualInvoiceDueDays") Then
                    RaisePropertyChanged("IndividualInvoiceDueDays")
                End If
                PropertyModified("IndividualInvoiceDueDays", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hook's caption is used when it returns True; otherwise the language string keyed by the
    ''' field name.
    ''' </summary>
    Public ReadOnly Property IndividualInvoiceDueDays_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("IndividualInvoiceDueDays", result) = false Then
                Return XperiosLanguage.GetLanguageString("IndividualInvoiceDueDays", "Individual Invoice Due Days")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, the CrudView branch here depends on the value itself.
    ''' </summary>
    Public ReadOnly Property IndividualInvoiceDueDays_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("IndividualInvoiceDueDays")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            ' Reads through the property rather than ItemModel directly, so both
                            ' design mode and the no-model case are covered. With 30 the field
                            ' shows; with 0, including when no model is loaded, it is hidden in
                            ' CrudView. Other view modes always show it.
                            If IndividualInvoiceDueDays = 0 Then
                                Return false
                            Else
                                Return True
                            End If
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Language fallback uses the key IndividualInvoiceDueDays_ToolTip.
    ''' </summary>
    Public ReadOnly Property IndividualInvoiceDueDays_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("IndividualInvoiceDueDays")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("IndividualInvoiceDueDays_ToolTip", "Enter Individual Invoice Due Days")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' String setting whose VSEditor attribute carries MaxLength 200. When no model is loaded the
    ''' getter returns Nothing rather than "".
    ''' </summary>
    <VSEditor("tblConfiguration", "IndividualSignTandCsText", MaxLength := 200)>
    Public Property IndividualSignTandCsText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(IndividualSignTandCsText Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IndividualSignTandCsText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is silently ignored, leaving the model value in place and calling
            ' neither ChangePropertyValue nor PropertyModified. To blank the field, assign "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim preValue As String = ItemModel.IndividualSignTandCsText
                If ChangePropertyValue(ItemModel.IndividualSignTandCsText, value, "IndividualSignTandCsText") Then
                    RaisePropertyChanged("IndividualSignTandCsText")
                End If
                PropertyModified("IndividualSignTandCsText", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hook can replace the caption; otherwise the language default is used.
    ''' </summary>
    Public ReadOnly Property IndividualSignTandCsText_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("IndividualSignTandCsText", result) = false Then
                Return XperiosLanguage.GetLanguageString("IndividualSignTandCsText", "Individual Sign Tand Cs Text")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' In CrudView this field is shown only when it holds text. The hook's Show or Hide still
    ''' overrides that rule.
    ''' </summary>
    Public ReadOnly Property IndividualSignTandCsText_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("IndividualSignTandCsText")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            ' VB's = makes Nothing equal to "", so a missing model, a Nothing
                            ' value and an empty string all hide the field in CrudView.
                            If IndividualSignTandCsText = "" Then
                                Return false
                            Else
                                Return True
                            End If
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip falls back to the language string when the hook gives nothing.
    ''' </summary>
    Public ReadOnly Property IndividualSignTandCsText_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("IndividualSignTandCsText")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("IndividualSignTandCsText_ToolTip", "Enter Individual Sign Tand Cs Text")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Long text setting whose VSEditor attribute carries MaxLength 10000. Its getter and setter
    ''' follow the same null and design-mode rules as the other string fields.
    ''' </summary>
    <VSEditor("tblConfiguration", "IndividualTermsAndConditions", MaxLength := 10000)>
    Public Property IndividualTermsAndConditions() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(IndividualTermsAndConditions Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IndividualTermsAndConditions
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before preValue is read, so PropertyModified never
            ' sees a Nothing-to-value change caused by this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim preValue As String = ItemModel.IndividualTermsAndConditions
                If ChangePropertyValue(ItemModel.IndividualTermsAndConditions, value, "IndividualTermsAndConditions") Then
                    RaisePropertyChanged("IndividualTermsAndConditions")
                End If
                PropertyModified("IndividualTermsAndConditions", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the hook first, then from the language table.
    ''' </summary>
    Public ReadOnly Property IndividualTermsAndConditions_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("IndividualTermsAndConditions", result) = false Then
                Return XperiosLanguage.GetLanguageString("IndividualTermsAndConditions", "Individual Terms And Conditions")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' In CrudView the field hides when its text is empty or Nothing, and shows in every other view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property IndividualTermsAndConditions_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("IndividualTermsAndConditions")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            ' Goes through the property getter, so in design mode the sample text
                            ' keeps the field visible.
                            If IndividualTermsAndConditions = "" Then
                                Return false
                            Else
                                Return True
                            End If
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The language fallback key is the field name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property IndividualTermsAndConditions_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("IndividualTermsAndConditions")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("IndividualTermsAndConditions_ToolTip", "Enter Individual Terms And Conditions")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' String setting whose VSEditor attribute carries MaxLength 200. The property stores whatever
    ''' text it is given; nothing here checks its form.
    ''' </summary>
    <VSEditor("tblConfiguration", "IndividualTermsAndConditionsURL", MaxLength := 200)>
    Public Property IndividualTermsAndConditionsURL() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(IndividualTermsAndConditionsURL Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IndividualTermsAndConditionsURL
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Both a Nothing value and a missing model make the assignment a no-op.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim preValue As String = ItemModel.IndividualTermsAndConditionsURL
                If ChangePropertyValue(ItemModel.IndividualTermsAndConditionsURL, value, "IndividualTermsAndConditionsURL") Then
                    RaisePropertyChanged("IndividualTermsAndConditionsURL")
                End If
                PropertyModified("IndividualTermsAndConditionsURL", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hook's caption overrides the language default.
    ''' </summary>
    Public ReadOnly Property IndividualTermsAndConditionsURL_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("IndividualTermsAndConditionsURL", result) = false Then
                Return XperiosLanguage.GetLanguageString("IndividualTermsAndConditionsURL", "Individual Terms And Conditions URL")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing value hides the field in CrudView only.
    ''' </summary>
    Public ReadOnly Property IndividualTermsAndConditionsURL_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("IndividualTermsAndConditionsURL")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            If IndividualTermsAndConditionsURL = "" Then
                                Return false
                            Else
                                Return True
                            End If
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text comes from the hook when non-empty, else from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property IndividualTermsAndConditionsURL_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("IndividualTermsAndConditionsURL")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("IndividualTermsAndConditionsURL_ToolTip", "Enter Individual Terms And Conditions URL")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting keyed by InsistOnRegisterKeys, defaulting to False in design mode and
    ''' without a model.
    ''' </summary>
    <VSEditor("tblConfiguration", "InsistOnRegisterKeys")>
    Public Property InsistOnRegisterKeys() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.InsistOnRegisterKeys
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' The assignment needs a loaded model; PropertyModified runs whenever one is present.
            If ItemModel IsNot Nothing Then
                Dim preValue As Boolean = ItemModel.InsistOnRegisterKeys
                If ChangePropertyValue(ItemModel.InsistOnRegisterKeys, value, "InsistOnRegisterKeys") Then
                    RaisePropertyChanged("InsistOnRegisterKeys")
                End If
                PropertyModified("InsistOnRegisterKeys", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label is resolved through the hook, then the language table.
    ''' </summary>
    Public ReadOnly Property InsistOnRegisterKeys_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("InsistOnRegisterKeys", result) = false Then
                Return XperiosLanguage.GetLanguageString("InsistOnRegisterKeys", "Insist On Register Keys")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Without a hook decision the field shows regardless of view mode.
    ''' </summary>
    Public ReadOnly Property InsistOnRegisterKeys_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InsistOnRegisterKeys")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            Return True
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the _ToolTip language key on an empty or Nothing hook result.
    ''' </summary>
    Public ReadOnly Property InsistOnRegisterKeys_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("InsistOnRegisterKeys")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("InsistOnRegisterKeys_ToolTip", "Enter Insist On Register Keys")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting keyed by InsistOnTaskResults, with the same False defaults as the other
    ''' flags.
    ''' </summary>
    <VSEditor("tblConfiguration", "InsistOnTaskResults")>
    Public Property InsistOnTaskResults() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.InsistOnTaskResults
                Else
                    Return False
                End If
            End If
        End Get
        Set(value As Boolean)
            ' Notification and modification tracking follow the shared setter pattern.
            If ItemModel IsNot Nothing Then
                Dim preValue As Boolean = ItemModel.InsistOnTaskResults
                If ChangePropertyValue(ItemModel.InsistOnTaskResults, value, "InsistOnTaskResults") Then
                    RaisePropertyChanged("InsistOnTaskResults")
                End If
                PropertyModified("InsistOnTaskResults", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hook's caption is preferred over the language string.
    ''' </summary>
    Public ReadOnly Property InsistOnTaskResults_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("InsistOnTaskResults", result) = false Then
                Return XperiosLanguage.GetLanguageString("InsistOnTaskResults", "Insist On Task Results")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the hook says Hide or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property InsistOnTaskResults_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InsistOnTaskResults")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            Return True
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook tooltip is used when it is non-empty.
    ''' </summary>
    Public ReadOnly Property InsistOnTaskResults_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("InsistOnTaskResults")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("InsistOnTaskResults_ToolTip", "Enter Insist On Task Results")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only display text for InstallmentOption. The UserGetFormattedValue hook may supply the
    ''' text; otherwise the one-letter code is mapped here. For example, "M" gives "Payment per
    ''' Month" and "T" gives "Payment per Term". Unlike the labels, these strings are not passed
    ''' through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("InstallmentOption", result) = False Then
                ' Nothing is answered with "" before the Select Case runs.
                If InstallmentOption Is Nothing Then
                    Return ""
                Else
                    Select Case InstallmentOption
                        Case "B"
                            Return "Payment per Term or Monthly"
                        Case "M"
                            Return "Payment per Month"
                        Case "N"
                            Return "None"
                        Case "T"
                            Return "Payment per Term"
                        ' A code outside the four listed letters yields "" rather than the raw
                        ' code.
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the installment choice as a single-letter code, which fits the attribute's MaxLength
    ''' of 1 and the four codes the formatted property maps.
    ''' </summary>
    <VSEditor("tblConfiguration", "InstallmentOption", MaxLength := 1)>
    Public Property InstallmentOption() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample "B" makes the formatted property show "Payment per Term
                ' or Monthly" in a designer.
                Return "B"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.InstallmentOption
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored as with the other string settings, so the code can be changed but
            ' not set to Nothing here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim preValue As String = ItemModel.InstallmentOption
                If ChangePropertyValue(ItemModel.InstallmentOption, value, "InstallmentOption") Then
                    RaisePropertyChanged("InstallmentOption")
                    ' InstallmentOption_Formatted is derived from this value and has no setter of
                    ' its own. Without this second notification, bound text showing the formatted
                    ' option would keep the old wording after a change.
                    RaisePropertyChanged("InstallmentOption_Formatted")
                End If
                PropertyModified("InstallmentOption", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption comes from the hook or the InstallmentOption language key.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("InstallmentOption", result) = false Then
                Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            else
                return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' In CrudView the field hides when no code is set, whether the value is "" or Nothing.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InstallmentOption")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnumeration.CrudView
                            If InstallmentOption = "" Then
                                Return false
                            Else
                                Return True
                            End If
                        Case Else 
                            Return True
                    End Select
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a single installment choice, keyed by a composite name passed to the hook.
    ''' There is no view-mode rule: Notspecified shows it, and only Hide or an unlisted value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_TermlyOrMonthly_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InstallmentOption_TermlyOrMonthly")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Return True
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same three-way hook rule for the Monthly choice; shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Monthly_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InstallmentOption_Monthly")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Return True
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook rule for the None choice.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_None_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InstallmentOption_None")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Return True
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook rule for the Termly choice.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Termly_Visible As Boolean
        Get
            Select case UserCodeCheckVisibility("InstallmentOption_Termly")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified 
                    Return True
                case Else 
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The default tooltip asks the user to select an option rather than using the "Enter ..."
    ''' wording of the text fields.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim result as string = UserDefinedToolTip("InstallmentOption")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Select your Payment Installment options")
            else 
                Return result 
            End If
        End Get
    End Property

    ''' <summary>
    ''' Footer text setting whose VSEditor attribute carries MaxLength 4000. Nothing is returned
    ''' when no model is loaded, and Nothing assignments are ignored.
    ''' </summary>
    <VSEditor("tblConfiguration", "InvoiceFooter", MaxLength := 4000)>
    Public Property InvoiceFooter() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceFooter Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.InvoiceFooter
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' The setter stores only a non-Nothing value on a loaded model, then records the
            ' earlier footer through PropertyModified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim preValue As String = ItemModel.InvoiceFooter
                If ChangePropertyValue(ItemModel.InvoiceFooter, value, "InvoiceFooter") Then
                    RaisePropertyChanged("InvoiceFooter")
                End If
                PropertyModified("InvoiceFooter", preValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hook's caption is used when it reports success; otherwise the language string keyed by
    ''' InvoiceFooter.
    ''' </summary>
    Public ReadOnly Property InvoiceFooter_Label As String
        Get
            Dim result as string = ""
            If UserGetLabelDsc("InvoiceFooter", result) = false Then
                Return XperiosLanguage.GetLanguageString("InvoiceFooter", "Invoice Footer")
            else
                return result
            End If
        End Get
    End Property

End Class
