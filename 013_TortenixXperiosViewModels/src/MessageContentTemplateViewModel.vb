' Exposes the fields of a MessageContentTemplateModel record to a bound view, along with the text
' and visibility rules each field needs. Each data property reads from ItemModel when a record is
' loaded. Otherwise it reads the same column from LKMessageContentTemplateViewModel through
' GetValue. In design mode it returns a fixed placeholder instead. Setters write only into
' ItemModel through ChangePropertyValue, raise change notifications when that call reports a
' change, and then report the old value to PropertyModified. The companion _Label, _Visible and
' _ToolTip properties let user-code hooks override the defaults, and the enum lists with their
' Selected* properties translate between display pairs and the stored integer fields.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class MessageContentTemplateViewModel
    Inherits RecordCardBaseViewModel(Of MessageContentTemplateModel)

#Region "Algo specific stuff"

#End Region
#Region "Parent extract"
    Dim m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

#End Region
#Region "Properties"
    ''' <summary>
    ''' The list is rebuilt by GetEnumList on every read and sorted by display text, so its order is
    ''' alphabetical rather than by numeric enum value; binding code should not rely on list
    ''' position matching the enum number.
    ''' </summary>
    Public ReadOnly Property OverrideTypeEnums As IEnumerable(Of KeyValuePair(Of MessageContentTemplateModel.OverrideTypeEnum, String))
        Get
            Dim list = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.OverrideTypeEnum)()
            Return list.OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedOverrideType As KeyValuePair(Of MessageContentTemplateModel.OverrideTypeEnum, String)
        Get
            ' OverrideType is nullable, so when it has no value nothing matches and FirstOrDefault
            ' yields a default pair whose Value is Nothing; the match compares the integer of each
            ' key with the stored integer.
            Return OverrideTypeEnums.Where(Function(x)
                                               Return Me.OverrideType.HasValue AndAlso CInt(x.Key) = Me.OverrideType.Value
                                           End Function).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of MessageContentTemplateModel.OverrideTypeEnum, String))
            ' Writing back a default pair stores the key's underlying value rather than clearing
            ' OverrideType, so a "no selection" state cannot be produced through this setter.
            OverrideType = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Same construction as OverrideTypeEnums: rebuilt per read and ordered by display text, which
    ''' is what a combo box bound here will show.
    ''' </summary>
    Public ReadOnly Property MessageContentCategoryEnums As IEnumerable(Of KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String))
        Get
            Dim list = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentCategoryEnum)()
            Return list.OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedMessageContentCategory As KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String)
        Get
            ' MessageContentCategory is a plain Integer, so a stored number with no matching enum
            ' member (for example 0 when no member has that value) returns the default pair with a
            ' Nothing display value.
            Return MessageContentCategoryEnums.Where(Function(x)
                                                         Return CInt(x.Key) = Me.MessageContentCategory
                                                     End Function).FirstOrDefault
                End Get
        Set(value As KeyValuePair(Of MessageContentTemplateModel.MessageContentCategoryEnum, String))
            ' Routes through the MessageContentCategory setter, so the selection only sticks when
            ' ItemModel is loaded and it raises the same notifications as a direct edit.
            MessageContentCategory = value.Key
        End Set
    End Property

    Public ReadOnly Property MessageContentTypeEnums As IEnumerable(Of KeyValuePair(Of MessageContentTemplateModel.MessageContentTypeEnum, String))
        Get
            Dim list = CoreFunctions.GetEnumList(Of MessageContentTemplateModel.MessageContentTypeEnum)()
            Return list.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Matches the stored MessageContentType integer against each enum key; as with the category,
    ''' an unmatched number yields the default pair.
    ''' </summary>
    Public Property SelectedMessageContentType As KeyValuePair(Of MessageContentTemplateModel.MessageContentTypeEnum, String)
        Get
            Return MessageContentTypeEnums.Where(Function(x)
                                                     Return CInt(x.Key) = Me.MessageContentType
                                                 End Function).FirstOrDefault
            End Get
        Set(value As KeyValuePair(Of MessageContentTemplateModel.MessageContentTypeEnum, String))
            ' Assigns the selected key to MessageContentType, so the stored value is the enum's
            ' number and not its display text.
            MessageContentType = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Display text for the category number, used wherever the raw integer should not be shown.
    ''' </summary>
    Public ReadOnly Property MessageContentCategory_Formatted As String
        Get
            Dim ret As String = ""
            ' UserGetFormattedValue fills ret and returns True when user code supplies its own
            ' text; only when it returns False is the enum's display name looked up.
            If UserGetFormattedValue("MessageContentCategory", ret) = False Then
                ' KeyValuePair is a structure, so an unmatched number does not throw here;
                ' FirstOrDefault gives the default pair and the property returns Nothing rather
                ' than an empty string.
                ret = MessageContentCategoryEnums.Where(Function(x)
                                                            Return CInt(x.Key) = Me.MessageContentCategory
                                                        End Function).FirstOrDefault.Value
            End If
            Return ret
        End Get
    End Property

    <VSEditor("tblMessageContentTemplate", "MessageContentCategory")>
    Public Property MessageContentCategory As Integer
        Get
            ' Lookup order is design mode first, then the loaded record, then the LK view model
            ' keyed by column name; the final Nothing becomes 0 for an Integer property, so "no
            ' source" reads the same as a stored 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.MessageContentCategory
            ElseIf (
                    LKMessageContentTemplateViewModel IsNot Nothing) Then
                Return LKMessageContentTemplateViewModel.GetValue(Of Integer)("MessageContentCategory")
            Else : Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' With no ItemModel the assignment is silently dropped; the LK view model is only ever
            ' read from, never written to.
            If (ItemModel IsNot Nothing) Then
                ' The old value is captured before ChangePropertyValue runs so PropertyModified
                ' receives the pre-edit number.
                Dim OldValue As Integer = ItemModel.MessageContentCategory
                If ChangePropertyValue(ItemModel.MessageContentCategory, value, "MessageContentCategory") Then
                    RaisePropertyChanged("MessageContentCategory")
                    ' The formatted text is derived from this integer, so it must be re-announced
                    ' alongside it or a bound display would keep showing the previous category
                    ' name.
                    RaisePropertyChanged("MessageContentCategory_Formatted")
                End If
                ' Called whether or not ChangePropertyValue reported a change, so PropertyModified
                ' sees every assignment, including ones that write the same value.
                PropertyModified(Of Integer)("MessageContentCategory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MessageContentCategory_Label As String
        Get
            Dim ret As String = ""
            ' UserGetLabelDsc fills ret and returns True when user code overrides the caption;
            ' otherwise the language table is asked for the key, with the English text as
            ' fallback.
            If UserGetLabelDsc("MessageContentCategory", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MessageContentCategory", "Message Content Category")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins outright; any result other than the
            ' three handled values hides the field.
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty field is hidden; in any other mode it is always
                    ' shown. Nothing compares equal to 0 for an Integer, so category 0 gives False
                    ' and category 3 gives True.
                    If Me.ViewMode = 0 Then
                        If MessageContentCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the field itself, each per-option visibility flag has no empty-value rule: when user
    ''' code leaves it Notspecified the option is shown, so only an explicit Hide (or an unknown
    ''' result) removes it.
    ''' </summary>
    Public ReadOnly Property MessageContentCategory_None_Visible As Boolean
        Get
            ' The key passed here is the field name plus the option suffix, and user code must
            ' check for this exact string to hide the option.
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the _None option: visible unless user code returns Hide for the key
    ''' "MessageContentCategory_Generic".
    ''' </summary>
    Public ReadOnly Property MessageContentCategory_Generic_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Generic")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Tuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Tuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Consultations_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Consultations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key strings in this block carry no link to the enum members beyond their spelling, so
    ''' renaming an enum member does not rename the key user code sees.
    ''' </summary>
    Public ReadOnly Property MessageContentCategory_PupilReports_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_PupilReports")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_NoteOfInterest_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_SLAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_SLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Contacts_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Contacts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Finance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Finance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Auditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Defaults to visible like the other option flags; hiding it depends entirely on user code
    ''' answering Hide for "MessageContentCategory_Events".
    ''' </summary>
    Public ReadOnly Property MessageContentCategory_Events_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_ExamSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_ExamSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_Study_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_GroupMembership_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the per-option flags; each follows the same three-way rule, and each key is
    ''' independent, so hiding one option never hides another.
    ''' </summary>
    Public ReadOnly Property MessageContentCategory_Hires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentCategory_Hires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentCategory_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence; VB treats Nothing as equal to "", so both a
            ' missing and an empty override fall through to the language default.
            Dim ret As String = Me.UserDefinedToolTip("MessageContentCategory")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("MessageContentCategory_ToolTip", "Enter Message Content Category")
            End If
            Return ret
        End Get
    End Property

    <VSEditor("tblMessageContentTemplate", "MessageContentTemplate", MaxLength:=4000)>
    Public Property MessageContentTemplate As String
        Get
            ' The design-mode placeholder text lets a designer see the bound field without any
            ' record loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(MessageContentTemplate Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.MessageContentTemplate
            ElseIf (
                    LKMessageContentTemplateViewModel IsNot Nothing) Then
                Return LKMessageContentTemplateViewModel.GetValue(Of String)("MessageContentTemplate")
            Else : Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so this setter can never clear the template to
            ' Nothing; an empty string is still accepted and stored.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.MessageContentTemplate
                ' Only this property's own name is raised; no derived property depends on the
                ' template text.
                If ChangePropertyValue(ItemModel.MessageContentTemplate, value, "MessageContentTemplate") Then
                    RaisePropertyChanged("MessageContentTemplate")
                End If
                ' Reports the pre-edit text even when ChangePropertyValue found no change,
                ' matching the integer field's behaviour.
                PropertyModified(Of String)("MessageContentTemplate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MessageContentTemplate_Label As String
        Get
            Dim ret As String = ""
            ' Caption override first, then the language string keyed by the property name with its
            ' English fallback.
            If UserGetLabelDsc("MessageContentTemplate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("MessageContentTemplate", "Message Content Template")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentTemplate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' VB string comparison treats Nothing and "" as equal, so in ViewMode 0
                        ' both a missing and an empty template hide the field.
                        If MessageContentTemplate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplate_ToolTip As String
        Get
            ' Same fallback chain as the category tooltip: user override, and if that is Nothing
            ' or "", the language string under the _ToolTip key.
            Dim ret As String = Me.UserDefinedToolTip("MessageContentTemplate")
            If ret = "" Then
                ret = XperiosLanguage.GetLanguageString("MessageContentTemplate_ToolTip", "Enter Message Content Template")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' This short description column is capped at 100 characters, far below the 4000 allowed for
    ''' the template and full description.
    ''' </summary>
    <VSEditor("tblMessageContentTemplate", "MessageContentTemplateDsc", MaxLength:=100)>
    Public Property MessageContentTemplateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MessageContentTemplateDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.MessageContentTemplateDsc
            ElseIf (
                    LKMessageContentTemplateViewModel IsNot Nothing) Then
                ' When no record is loaded the description is read from the LK view model by its
                ' column name, so that name must match the column the LK view model holds.
                Return LKMessageContentTemplateViewModel.GetValue(Of String)("MessageContentTemplateDsc")
            Else : Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the template, a Nothing assignment is dropped and edits only land when
            ' ItemModel is loaded.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.MessageContentTemplateDsc
                If ChangePropertyValue(ItemModel.MessageContentTemplateDsc, value, "MessageContentTemplateDsc") Then
                    RaisePropertyChanged("MessageContentTemplateDsc")
                End If
                ' PropertyModified receives the description as it was before this assignment.
                PropertyModified(Of String)("MessageContentTemplateDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MessageContentTemplateDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("MessageContentTemplateDsc", ret) = False Then
                ' The English fallback is the same text as the template's own label, so the two
                ' captions differ only if the language table gives their keys different strings.
                ret = XperiosLanguage.GetLanguageString("MessageContentTemplateDsc", "Message Content Template")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplateDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentTemplateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' In ViewMode 0 an empty or missing description hides the field; in other
                        ' view modes it shows regardless of content.
                        If MessageContentTemplateDsc = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplateDsc_ToolTip As String
        Get
            Dim ret As String = Me.UserDefinedToolTip("MessageContentTemplateDsc")
            If ret = "" Then
                ' Falls back to the same English tooltip as the template field unless the language
                ' table supplies different text for this key.
                ret = XperiosLanguage.GetLanguageString("MessageContentTemplateDsc_ToolTip", "Enter Message Content Template")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Full description shares the 4000-character cap of the template text.
    ''' </summary>
    <VSEditor("tblMessageContentTemplate", "MessageContentTemplateFullDsc", MaxLength:=4000)>
    Public Property MessageContentTemplateFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MessageContentTemplateFullDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.MessageContentTemplateFullDsc
            ElseIf (
                    LKMessageContentTemplateViewModel IsNot Nothing) Then
                ' Read path mirrors the other string fields: placeholder, loaded record, then the
                ' LK view model by column name, else Nothing.
                Return LKMessageContentTemplateViewModel.GetValue(Of String)("MessageContentTemplateFullDsc")
            Else : Return Nothing
            End If
        End Get
        Set(value As String)
            ' Guarded like the other string setters: no clearing to Nothing, and nothing is stored
            ' without a loaded ItemModel.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.MessageContentTemplateFullDsc
                If ChangePropertyValue(ItemModel.MessageContentTemplateFullDsc, value, "MessageContentTemplateFullDsc") Then
                    RaisePropertyChanged("MessageContentTemplateFullDsc")
                End If
                ' Reported unconditionally after the change attempt, with the value read before
                ' ChangePropertyValue ran.
                PropertyModified(Of String)("MessageContentTemplateFullDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MessageContentTemplateFullDsc_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("MessageContentTemplateFullDsc", ret) = False Then
                ' Its fallback caption adds "Full" to distinguish it from the short description's
                ' label.
                ret = XperiosLanguage.GetLanguageString("MessageContentTemplateFullDsc", "Message Content Template Full")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplateFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MessageContentTemplateFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' An empty full description hides the field only in ViewMode 0, since
                        ' Nothing and "" compare equal here.
                        If MessageContentTemplateFullDsc = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MessageContentTemplateFullDsc_ToolTip As String
        Get
            Dim ret As String = Me.UserDefinedToolTip("MessageContentTemplateFullDsc")
            If ret = "" Then
                ' Default tooltip used when user code returns Nothing or an empty string for this
                ' field.
                ret = XperiosLanguage.GetLanguageString("MessageContentTemplateFullDsc_ToolTip", "Enter Message Content Template Full")
            End If
            Return ret
        End Get
    End Property

#End Region


End Class
