' Exposes, for a service type view model, read-only copies of fields taken from two lookup
' objects, NoteOfInterestArea_NoteOfInterestAreaLK and ResourceServiceType_ServiceTypeLK. Each
' field also has a _Label and a _Visible property for a form to bind to. Every value getter
' follows the same order: it checks Bootstrapper.IsDesignMode and returns a placeholder, returns
' the type's default when its lookup is Nothing, and otherwise reads the matching lookup member.
' Label getters let UserGetLabelDsc supply the caption and fall back to
' XperiosLanguage.GetLanguageString with an English default. Visible getters ask
' UserCodeCheckVisibility first. Only when the answer is Notspecified do they consult ViewMode,
' and for text and nullable fields they also consult the value getter itself.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum
Imports System.Text.Json.Serialization
Imports System.ComponentModel


Partial Public Class ServiceTypeViewModel

    ''' <summary>
    ''' Reads NoteOfInterestDsc from the note-of-interest lookup. The VSEditor attribute records the
    ''' table tblNoteOfInterestArea, the column and a 100-character limit; this getter only reads,
    ''' so it does not apply that limit.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "NoteOfInterestDsc", MaxLength:=100)>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestDsc As String
        Get
            ' In design mode the placeholder text is returned before the lookup is touched, so a
            ' designer shows a non-empty sample even when no data is loaded. The _Visible getter
            ' below calls this property, so it sees a non-empty string too and keeps the field
            ' shown.
            If Bootstrapper.IsDesignMode Then
                Return "(NoteOfInterestDsc Value)"
            End If
            ' Guarding the lookup avoids a NullReferenceException when no note-of-interest area is
            ' attached. Callers then get Nothing, which the _Visible getter treats the same as an
            ' empty description.
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.NoteOfInterestDsc
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption in two steps. UserGetLabelDsc is asked first, with the full
    ''' property-style name as the key. Only when it returns False is the language resource
    ''' NoteOfInterestDsc looked up, with Note Of Interest as the default text.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestDsc_Label As String
        Get
            ' Starts as an empty string, so if UserGetLabelDsc reports True without writing to it,
            ' the caption returned is empty rather than Nothing.
            Dim _Label As String = ""
            ' The override key is prefixed with the area name, while the fallback resource key is
            ' the bare column name. A per-field override therefore targets this property only,
            ' whereas the language resource is keyed by column alone.
            If Not UserGetLabelDsc("NoteOfInterestArea_NoteOfInterestDsc", _Label) Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestDsc", "Note Of Interest")
            End If

            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in a fixed order. An explicit Hide or Show from UserCodeCheckVisibility
    ''' always wins. With Notspecified, View mode hides the field when its text is empty, and every
    ''' other ViewMode shows it.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_NoteOfInterestDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to an empty string, so
                            ' this hides the field both when the description is blank and when the
                            ' lookup is missing. Example: with no lookup in View mode the value
                            ' getter gives Nothing, Nothing = "" is True, and the result is False.
                            ' In any other mode the same case returns True.
                            If NoteOfInterestArea_NoteOfInterestDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified, because every one of those three branches returns. Any such other
            ' value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same read pattern as NoteOfInterestDsc, applied to the long description. The attribute
    ''' records a 4000-character limit for this column.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "NoteOfInterestFullDsc", MaxLength:=4000)>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NoteOfInterestFullDsc Value)"
            End If
            ' A missing note-of-interest lookup yields Nothing here as well, keeping the long text
            ' consistent with the short description.
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.NoteOfInterestFullDsc
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestFullDsc_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_NoteOfInterestFullDsc", _Label) Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestFullDsc", "Note Of Interest Full")
            End If

            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Uses the same order as the short description. The long text is hidden in View mode only when
    ''' it is blank or the lookup is absent.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_NoteOfInterestFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Calls the value getter again rather than reading the lookup
                            ' directly. In design mode, therefore, the placeholder keeps this
                            ' field visible.
                            If NoteOfInterestArea_NoteOfInterestFullDsc = "" Then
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

    ''' <summary>
    ''' Guid is a structure, so the Return Nothing below yields the structure's default value rather
    ''' than a null reference. Callers cannot tell a missing lookup from a lookup holding that
    ''' default.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "TortenixForm")>
    Public ReadOnly Property NoteOfInterestArea_TortenixForm As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal, without consulting the
                ' lookup.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.TortenixForm
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_TortenixForm_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_TortenixForm", _Label) Then
                Return XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If

            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, there is no emptiness test. With Notspecified the inner Select has
    ''' only Case Else, so the form field is shown in every ViewMode, View included.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_TortenixForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_TortenixForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            ' Same fall-through as the text fields: an unrecognised visibility value hides the
            ' form field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Progress text read from the note-of-interest lookup, with a 4000-character limit recorded on
    ''' the attribute. It is read-only like every field here, so changes must be made on the lookup
    ''' object.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "NoteOfInterestProgressInfo", MaxLength:=4000)>
    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestProgressInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NoteOfInterestProgressInfo Value)"
            End If
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.NoteOfInterestProgressInfo
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestProgressInfo_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_NoteOfInterestProgressInfo", _Label) Then
                Return XperiosLanguage.GetLanguageString("NoteOfInterestProgressInfo", "Note Of Interest Progress Info")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_NoteOfInterestProgressInfo_Visible As Boolean
        Get
            ' Only this property's own key is passed, so a visibility override for the long
            ' description does not affect the progress text.
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_NoteOfInterestProgressInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Blank or missing progress text hides the field only in View mode.
                            ' For example, a lookup whose NoteOfInterestProgressInfo is "" gives
                            ' False in View mode and True in any other mode.
                            If NoteOfInterestArea_NoteOfInterestProgressInfo = "" Then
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

    ''' <summary>
    ''' Both the design-mode branch and the missing-lookup branch return Nothing. For a Boolean
    ''' property that converts to False, so a designer and an unattached view model both show False.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "ServiceTypeNoteOfInterest")>
    Public ReadOnly Property NoteOfInterestArea_ServiceTypeNoteOfInterest As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.ServiceTypeNoteOfInterest
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_ServiceTypeNoteOfInterest_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_ServiceTypeNoteOfInterest", _Label) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeNoteOfInterest", "Service Type Note Of Interest")
            End If

            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a Boolean field never depends on its value. With Notspecified it is shown in
    ''' every mode, so a False value still displays in View mode.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_ServiceTypeNoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_ServiceTypeNoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors ServiceTypeNoteOfInterest. It returns False in design mode, False without a lookup,
    ''' and otherwise the lookup's ShowInCatalog.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "ShowInCatalog")>
    Public ReadOnly Property NoteOfInterestArea_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.ShowInCatalog
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_ShowInCatalog_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_ShowInCatalog", _Label) Then
                Return XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_ShowInCatalog_Visible As Boolean
        Get
            ' Only UserCodeCheckVisibility can hide this flag. The ViewMode switch below has a
            ' single Case Else.
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Archive field. Its fallback resource key is the bare word Archive, and the
    ''' default text is the same word.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_Archive_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_Archive", _Label) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' No value is tested here, so the Notspecified case shows Archive in every ViewMode. Only a
    ''' Hide result, or an unrecognised result, from UserCodeCheckVisibility hides it.
    ''' </summary>
    Public ReadOnly Property NoteOfInterestArea_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean read from the note-of-interest lookup. Like the other Boolean fields, it reports
    ''' False when the lookup is absent, so False also covers the case of no area being attached.
    ''' </summary>
    <Xperios.Core.VSEditor("tblNoteOfInterestArea", "AllowOrganisation")>
    Public ReadOnly Property NoteOfInterestArea_AllowOrganisation As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            If NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing Then
                Return Nothing
            End If

            Return NoteOfInterestArea_NoteOfInterestAreaLK.AllowOrganisation
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_AllowOrganisation_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("NoteOfInterestArea_AllowOrganisation", _Label) Then
                Return XperiosLanguage.GetLanguageString("AllowOrganisation", "Allow Organisation")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_AllowOrganisation_Visible As Boolean
        Get
            ' Follows the Boolean rule: Hide and Show are obeyed, and otherwise the flag is shown
            ' regardless of ViewMode.
            Select Case UserCodeCheckVisibility("NoteOfInterestArea_AllowOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The remaining properties read from the second lookup, ResourceServiceType_ServiceTypeLK.
    ''' They use the same design-mode, null-lookup and read order as the note-of-interest fields.
    ''' This one carries a 100-character limit on its attribute.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' A missing service type lookup returns Nothing for this and every other
            ' ResourceServiceType_ value below, each converted to its own type's default.
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.ServiceTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' The default caption is Service Type, not a literal rendering of the column name. It is used
    ''' only when UserGetLabelDsc declines.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ServiceTypeDsc_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_ServiceTypeDsc", _Label) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' When the service type lookup is missing, Nothing compares equal to
                            ' "" here, so the description is hidden in View mode.
                            If ResourceServiceType_ServiceTypeDsc = "" Then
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

    ''' <summary>
    ''' Title text from the service type lookup, limited to 100 characters by its attribute. In
    ''' design mode the placeholder keeps its _Visible result True.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property ResourceServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeTitle Value)"
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.ServiceTypeTitle
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeTitle_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_ServiceTypeTitle", _Label) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ServiceTypeTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A blank title in View mode hides the field, but only when
                            ' UserCodeCheckVisibility returned Notspecified.
                            If ResourceServiceType_ServiceTypeTitle = "" Then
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

    ''' <summary>
    ''' Subtitle text, also 100 characters on its attribute, following the same design-mode and
    ''' null-lookup rules as the title.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ResourceServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeSubTitle Value)"
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.ServiceTypeSubTitle
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_ServiceTypeSubTitle", _Label) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing from a missing lookup and an empty subtitle are treated
                            ' alike here.
                            If ResourceServiceType_ServiceTypeSubTitle = "" Then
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

    ''' <summary>
    ''' Design mode returns 1, which the _Formatted getter then looks up in the category enum list.
    ''' Without a lookup, Nothing converts to the Byte default 0.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ResourceServiceType_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the category. UserGetFormattedValue is asked first, keyed by the
    ''' property name, and may supply the text through _Formatted. Otherwise the text comes from the
    ''' ServiceTypeCategoryEnum list.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim _Formatted As String = ""
            If Not UserGetFormattedValue("ResourceServiceType_ServiceTypeCategory", _Formatted) Then
                ' The GetEnumList entries are sorted by Value, filtered to the entry whose Key
                ' equals the current category byte, and the first match's Value is returned.
                ' Sorting before filtering matters only if several entries shared a key; then the
                ' one whose Value sorts first would win. Example: in design mode the category is
                ' 1, so the entry keyed 1 is chosen.
                Return CoreFunctions.GetEnumList(Of Models.ServiceTypeModel.ServiceTypeCategoryEnum).OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ResourceServiceType_ServiceTypeCategory).FirstOrDefault().Value
            End If

            Return _Formatted
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeCategory_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_ServiceTypeCategory", _Label) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            ' The category is shown in every mode when Notspecified, even in View mode with the
            ' default 0, because no emptiness test is applied to the byte.
            Select Case UserCodeCheckVisibility("ResourceServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Full service type description. Its attribute records a 10000-character limit, the largest
    ''' alongside TermsAndConditions.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public ReadOnly Property ResourceServiceType_ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.ServiceTypeFullDsc
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_ServiceTypeFullDsc", _Label) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' An empty or missing full description hides the field in View mode
                            ' only.
                            If ResourceServiceType_ServiceTypeFullDsc = "" Then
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

    ''' <summary>
    ''' Non-nullable Guid, so a missing lookup returns the Guid default and the _Visible getter has
    ''' nothing to test. Compare Department below, which is nullable.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ResourceServiceType_LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_LedgerCode_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_LedgerCode", _Label) Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_LedgerCode_Visible As Boolean
        Get
            ' As with the other non-nullable fields, the ledger code stays visible in View mode
            ' whatever its value.
            Select Case UserCodeCheckVisibility("ResourceServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid. In design mode the parsed Guid is returned as a present value. A missing
    ''' lookup, or a lookup whose Department has no value, gives a nullable without a value.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ResourceServiceType_Department As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.Department
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_Department_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_Department", _Label) Then
                Return XperiosLanguage.GetLanguageString("Department", "Department")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' For a Nullable(Of Guid), Is Nothing is True when it holds no value.
                            ' In View mode, therefore, the department is hidden both when the
                            ' lookup is missing and when no department is set, and any present
                            ' Guid keeps it visible.
                            If ResourceServiceType_Department Is Nothing Then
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

    ''' <summary>
    ''' Terms and conditions link text, limited to 200 characters on its attribute. It is returned
    ''' as stored, without any parsing or validation as a URL.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ResourceServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditionsURL Value)"
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_TermsAndConditionsURL", _Label) Then
                Return XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing link and an empty link both hide the field in View mode.
                            If ResourceServiceType_TermsAndConditionsURL = "" Then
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

    ''' <summary>
    ''' Long terms and conditions text with a 10000-character attribute limit, read from the service
    ''' type lookup in the same order as the other text fields.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ResourceServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TermsAndConditions Value)"
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_TermsAndConditions_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_TermsAndConditions", _Label) Then
                Return XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The whole text is compared with "", so text consisting only of
                            ' spaces counts as non-empty and stays visible.
                            If ResourceServiceType_TermsAndConditions = "" Then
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

    ''' <summary>
    ''' Sender address text, limited to 128 characters on its attribute. It is read from the lookup
    ''' without any format check.
    ''' </summary>
    <Xperios.Core.VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ResourceServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FromEmail Value)"
            End If
            If ResourceServiceType_ServiceTypeLK Is Nothing Then
                Return Nothing
            End If

            Return ResourceServiceType_ServiceTypeLK.FromEmail
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_FromEmail_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("ResourceServiceType_FromEmail", _Label) Then
                Return XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If

            Return _Label
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Last of the text checks. An unset sender address hides the field in
                            ' View mode, while every other ViewMode shows it.
                            If ResourceServiceType_FromEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            ' As in every _Visible getter here, reaching this line means UserCodeCheckVisibility
            ' returned a value outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

End Class
