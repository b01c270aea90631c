' Exposes seven nullable GUID fields of a card schedule line to the UI. Each field comes with a
' label, a checked flag, a visibility rule and, for most, a tooltip; the Attempts region holds
' only a tooltip. Reads come from ItemModel, or from LKCardScheduleLineViewModel by field name
' only when ItemModel is Nothing. Writes go straight to ItemModel and then mark the item, the
' parent collection (when attached) and this view model as modified before calling
' PropertyModified. The checked and visible wrappers are derived from whether the GUID has a
' value, so clearing a check clears the stored field through the normal setter.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel

Partial Public Class CardScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "   Local Variables"


#End Region
#Region "   Properties"


#Region "   Attempts"

    ''' <summary>
    ''' Asks UserDefinedToolTip for text configured under the key "Attempts" and falls back to a
    ''' fixed prompt when nothing is configured.
    ''' </summary>
    Public ReadOnly Property Attempts_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("Attempts")
            ' In Visual Basic, comparing a String to "" with = is also True when the string is
            ' Nothing, so a missing tooltip and an empty one both lead to the default text.
            If tooltip = "" Then
                tooltip = "Enter Attempts"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransaction1"

    ''' <summary>
    ''' Reads prefer ItemModel over the lookup view model, and the getter, unlike the setter,
    ''' tolerates an absent ItemModel.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction1")>
    Public Property CardTransaction1 As Guid?
        Get
            ' In design mode a constant parsed GUID is returned before ItemModel is touched, so a
            ' designer can render the field with no model loaded.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' When ItemModel exists but its CardTransaction1 is empty, control skips the
                ' ElseIf and reaches Return Nothing, so the lookup view model is not asked in that
                ' case.
                If ItemModel.CardTransaction1.HasValue Then
                    Return ItemModel.CardTransaction1
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                ' The lookup path is used only when there is no ItemModel; it fetches the value by
                ' the field name as a Guid?.
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransaction1")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The previous value is captured before the change so that PropertyModified can
            ' receive it. The setter reads ItemModel without a check, so assigning requires
            ' ItemModel to be non-Nothing.
            Dim OldValue = ItemModel.CardTransaction1
            ' Only the change notification depends on ChangePropertyValue's result. The flagging
            ' below runs on every assignment: assigning the GUID already stored raises no
            ' PropertyChanged but still sets Modified to True.
            If ChangePropertyValue(ItemModel.CardTransaction1, value, "CardTransaction1") Then
                RaisePropertyChanged("CardTransaction1")
            End If
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while the line is Attached, so a detached line
            ' can be edited without ParentCollection being used.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' This runs after the item, the collection and this view model have been marked as
            ' modified, so all of them already read as modified when it is called.
            PropertyModified("CardTransaction1", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first chance and fills label when it returns True. Otherwise the
    ''' text is looked up under the key "CardTransaction1", with "Card Transaction 1" as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CardTransaction1", label) Then
                label = EnsembleViewModel.GetTextString("CardTransaction1", "Card Transaction 1")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Has no storage of its own: it is True exactly when the getter yields a value, so it follows
    ''' the same fallback rules. In design mode it always reads True, because the getter returns a
    ''' GUID there.
    ''' </summary>
    Public Property CardTransaction1_IsChecked As Boolean
        Get
            Return CardTransaction1.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CardTransaction1.HasValue
            ' Checking cannot create a GUID, so True leaves the value untouched and only notifies.
            ' For example, with a value present, setting False assigns Nothing through the setter,
            ' the getter then reads False, and PropertyModified receives the old value True.
            If Not value Then
                Me.CardTransaction1 = Nothing
            End If
            RaisePropertyChanged("CardTransaction1_IsChecked")
            ' Visibility is re-raised because its default rule in Browse mode depends on whether
            ' the value is present.
            RaisePropertyChanged("CardTransaction1_Visible")
            PropertyModified("CardTransaction1_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User code decides first through UserCodeCheckVisibility. Only the UseDefault result falls
    ''' through to the built-in rule based on view mode and value.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For example, in Browse mode with CardTransaction1 Nothing this returns
                    ' False, while the same line in any other view mode returns True, so the field
                    ' shows for entry.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransaction1.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                ' Any result other than the three named cases hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same fallback as the Attempts tooltip, keyed by this field's name.
    ''' </summary>
    Public ReadOnly Property CardTransaction1_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("CardTransaction1")
            If tooltip = "" Then
                tooltip = "Enter CardTransaction1"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransaction2"

    ''' <summary>
    ''' Follows the same read and write pattern as CardTransaction1, against
    ''' ItemModel.CardTransaction2 and the lookup key "CardTransaction2".
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction2")>
    Public Property CardTransaction2 As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' For example, if ItemModel exists with CardTransaction2 empty while the lookup view
            ' model holds a GUID, the result is Nothing, because the lookup is reached only
            ' through the ElseIf.
            If ItemModel IsNot Nothing Then
                If ItemModel.CardTransaction2.HasValue Then
                    Return ItemModel.CardTransaction2
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransaction2")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim OldValue = ItemModel.CardTransaction2
            ' Skips the notification when ChangePropertyValue reports no change. The modified
            ' flags below are still set unconditionally.
            If ChangePropertyValue(ItemModel.CardTransaction2, value, "CardTransaction2") Then
                RaisePropertyChanged("CardTransaction2")
            End If
            ItemModel.MarkAsModified()
            ' Guarding on Attached keeps ParentCollection from being used for a line that is not
            ' in a collection.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransaction2", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The localized text "CardTransaction2" with the default "Card Transaction 2" is used only
    ''' when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CardTransaction2", label) Then
                label = EnsembleViewModel.GetTextString("CardTransaction2", "Card Transaction 2")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Derived from CardTransaction2.HasValue, so it reflects the getter's source, whether
    ''' ItemModel or the lookup view model.
    ''' </summary>
    Public Property CardTransaction2_IsChecked As Boolean
        Get
            Return CardTransaction2.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CardTransaction2.HasValue
            ' Clearing through Me.CardTransaction2 runs the full setter, including MarkAsModified
            ' and PropertyModified, before this setter records its own change.
            If Not value Then
                Me.CardTransaction2 = Nothing
            End If
            RaisePropertyChanged("CardTransaction2_IsChecked")
            RaisePropertyChanged("CardTransaction2_Visible")
            PropertyModified("CardTransaction2_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility rule: a user override wins; under UseDefault the field hides in Browse mode when
    ''' empty and shows in every other view mode.
    ''' </summary>
    Public ReadOnly Property CardTransaction2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction2")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransaction2.HasValue Then
                            Return True
                        Else
                            Return False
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
    ''' Returns the user-defined tooltip if set, else "Enter CardTransaction2".
    ''' </summary>
    Public ReadOnly Property CardTransaction2_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("CardTransaction2")
            If tooltip = "" Then
                tooltip = "Enter CardTransaction2"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransaction3"

    ''' <summary>
    ''' Same accessor pattern, bound to ItemModel.CardTransaction3 and the lookup key
    ''' "CardTransaction3".
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction3")>
    Public Property CardTransaction3 As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup view model is never consulted while ItemModel is set, even when this
            ' field is empty there.
            If ItemModel IsNot Nothing Then
                If ItemModel.CardTransaction3.HasValue Then
                    Return ItemModel.CardTransaction3
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransaction3")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' The setter needs ItemModel: reading OldValue from it happens before any change.
            Dim OldValue = ItemModel.CardTransaction3
            If ChangePropertyValue(ItemModel.CardTransaction3, value, "CardTransaction3") Then
                RaisePropertyChanged("CardTransaction3")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            ' The view model's own Modified is set after the item and collection flags, on every
            ' call.
            Modified = True
            PropertyModified("CardTransaction3", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction3_Label() As String
        Get
            Dim label As String = ""
            ' The label comes from user configuration when available, otherwise from the text
            ' resource with "Card Transaction 3" as the default.
            If Not UserGetLabelDsc("CardTransaction3", label) Then
                label = EnsembleViewModel.GetTextString("CardTransaction3", "Card Transaction 3")
            End If
            Return label
        End Get
    End Property

    Public Property CardTransaction3_IsChecked As Boolean
        Get
            Return CardTransaction3.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue records whether a GUID was present before, and it is passed to
            ' PropertyModified as the previous checked state.
            Dim oldValue = CardTransaction3.HasValue
            If Not value Then
                Me.CardTransaction3 = Nothing
            End If
            RaisePropertyChanged("CardTransaction3_IsChecked")
            RaisePropertyChanged("CardTransaction3_Visible")
            PropertyModified("CardTransaction3_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the raw value, this never throws on a missing ItemModel, since it goes through the
    ''' getter.
    ''' </summary>
    Public ReadOnly Property CardTransaction3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction3")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For example, in Browse mode with CardTransaction3 holding a GUID this
                    ' returns True, and after the check is cleared it returns False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransaction3.HasValue Then
                            Return True
                        Else
                            Return False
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
    ''' Falls back to "Enter CardTransaction3" when no tooltip is defined for this field.
    ''' </summary>
    Public ReadOnly Property CardTransaction3_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("CardTransaction3")
            If tooltip = "" Then
                tooltip = "Enter CardTransaction3"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransaction4"

    ''' <summary>
    ''' Same accessor pattern for CardTransaction4.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction4")>
    Public Property CardTransaction4 As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.CardTransaction4.HasValue Then
                    Return ItemModel.CardTransaction4
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                ' Used only when ItemModel is Nothing; the value is read from
                ' LKCardScheduleLineViewModel by name.
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransaction4")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim OldValue = ItemModel.CardTransaction4
            ' ChangePropertyValue decides whether a PropertyChanged for "CardTransaction4" is
            ' raised; the modified bookkeeping does not depend on it.
            If ChangePropertyValue(ItemModel.CardTransaction4, value, "CardTransaction4") Then
                RaisePropertyChanged("CardTransaction4")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransaction4", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Default label text is "Card Transaction 4" when user configuration supplies none.
    ''' </summary>
    Public ReadOnly Property CardTransaction4_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CardTransaction4", label) Then
                label = EnsembleViewModel.GetTextString("CardTransaction4", "Card Transaction 4")
            End If
            Return label
        End Get
    End Property

    Public Property CardTransaction4_IsChecked As Boolean
        Get
            Return CardTransaction4.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CardTransaction4.HasValue
            ' Setting True has no effect on the stored GUID; a value has to be assigned through
            ' CardTransaction4 itself.
            If Not value Then
                Me.CardTransaction4 = Nothing
            End If
            RaisePropertyChanged("CardTransaction4_IsChecked")
            RaisePropertyChanged("CardTransaction4_Visible")
            PropertyModified("CardTransaction4_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same three-way visibility decision as the other fields, with Browse mode hiding an empty
    ''' value.
    ''' </summary>
    Public ReadOnly Property CardTransaction4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction4")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransaction4.HasValue Then
                            Return True
                        Else
                            Return False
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
    ''' The user tooltip for "CardTransaction4", or the generated prompt.
    ''' </summary>
    Public ReadOnly Property CardTransaction4_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("CardTransaction4")
            If tooltip = "" Then
                tooltip = "Enter CardTransaction4"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransactionManual"

    ''' <summary>
    ''' Same accessor pattern for CardTransactionManual, stored on ItemModel.CardTransactionManual.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransactionManual")>
    Public Property CardTransactionManual As Guid?
        Get
            ' Design mode short-circuits with the constant GUID, so the checked flag reads True
            ' and the field is shown in design mode.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.CardTransactionManual.HasValue Then
                    Return ItemModel.CardTransactionManual
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransactionManual")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' ItemModel must be present; the old value read here is what PropertyModified reports
            ' as the previous value.
            Dim OldValue = ItemModel.CardTransactionManual
            If ChangePropertyValue(ItemModel.CardTransactionManual, value, "CardTransactionManual") Then
                RaisePropertyChanged("CardTransactionManual")
            End If
            ItemModel.MarkAsModified()
            ' Flags ParentCollection as modified only while this line is attached to it.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransactionManual", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransactionManual_Label() As String
        Get
            Dim label As String = ""
            ' The key "CardTransactionManual" is used both for the user label lookup and for the
            ' text resource, with "Card Transaction Manual" as the default.
            If Not UserGetLabelDsc("CardTransactionManual", label) Then
                label = EnsembleViewModel.GetTextString("CardTransactionManual", "Card Transaction Manual")
            End If
            Return label
        End Get
    End Property

    Public Property CardTransactionManual_IsChecked As Boolean
        Get
            Return CardTransactionManual.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CardTransactionManual.HasValue
            ' Unchecking clears the manual GUID through its setter; checking leaves it as it was.
            If Not value Then
                Me.CardTransactionManual = Nothing
            End If
            RaisePropertyChanged("CardTransactionManual_IsChecked")
            ' Bindings to the visibility property are refreshed here because Browse-mode
            ' visibility follows HasValue.
            RaisePropertyChanged("CardTransactionManual_Visible")
            PropertyModified("CardTransactionManual_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransactionManual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionManual")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For example, a non-Browse view mode returns True whether or not a value is
                    ' set.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransactionManual.HasValue Then
                            Return True
                        Else
                            Return False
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
    ''' The tooltip falls back to "Enter CardTransactionManual".
    ''' </summary>
    Public ReadOnly Property CardTransactionManual_ToolTip As String
        Get
            Dim tooltip = UserDefinedToolTip("CardTransactionManual")
            If tooltip = "" Then
                tooltip = "Enter CardTransactionManual"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransactionNoticeEmail"

    ''' <summary>
    ''' Same accessor pattern for CardTransactionNoticeEmail, a nullable GUID on ItemModel.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransactionNoticeEmail")>
    Public Property CardTransactionNoticeEmail As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.CardTransactionNoticeEmail.HasValue Then
                    Return ItemModel.CardTransactionNoticeEmail
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                ' Lookup fallback by the name "CardTransactionNoticeEmail", reached only without
                ' an ItemModel.
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransactionNoticeEmail")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim OldValue = ItemModel.CardTransactionNoticeEmail
            ' A same-value assignment raises nothing here but still marks the item and view model
            ' as modified below.
            If ChangePropertyValue(ItemModel.CardTransactionNoticeEmail, value, "CardTransactionNoticeEmail") Then
                RaisePropertyChanged("CardTransactionNoticeEmail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransactionNoticeEmail", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransactionNoticeEmail_Label() As String
        Get
            Dim label As String = ""
            ' The user label takes priority; the default text is "Card Transaction Notice Email".
            If Not UserGetLabelDsc("CardTransactionNoticeEmail", label) Then
                label = EnsembleViewModel.GetTextString("CardTransactionNoticeEmail", "Card Transaction Notice Email")
            End If
            Return label
        End Get
    End Property

    Public Property CardTransactionNoticeEmail_IsChecked As Boolean
        Get
            Return CardTransactionNoticeEmail.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any clearing, so PropertyModified sees the state before the uncheck.
            Dim oldValue = CardTransactionNoticeEmail.HasValue
            If Not value Then
                Me.CardTransactionNoticeEmail = Nothing
            End If
            RaisePropertyChanged("CardTransactionNoticeEmail_IsChecked")
            RaisePropertyChanged("CardTransactionNoticeEmail_Visible")
            PropertyModified("CardTransactionNoticeEmail_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransactionNoticeEmail_Visible() As Boolean
        Get
            ' A user override returns at once; UseDefault hides an empty value only in Browse
            ' mode.
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransactionNoticeEmail.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransactionNoticeEmail_ToolTip As String
        Get
            ' The configured tooltip, else "Enter CardTransactionNoticeEmail".
            Dim tooltip = UserDefinedToolTip("CardTransactionNoticeEmail")
            If tooltip = "" Then
                tooltip = "Enter CardTransactionNoticeEmail"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransaction1FailedEmail"

    ''' <summary>
    ''' Same accessor pattern for CardTransaction1FailedEmail.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction1FailedEmail")>
    Public Property CardTransaction1FailedEmail As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Returns the model value only when it is present; an empty model value ends at
                ' Return Nothing.
                If ItemModel.CardTransaction1FailedEmail.HasValue Then
                    Return ItemModel.CardTransaction1FailedEmail
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransaction1FailedEmail")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim OldValue = ItemModel.CardTransaction1FailedEmail
            ' The change notification is tied to ChangePropertyValue's result; the following flag
            ' updates are not.
            If ChangePropertyValue(ItemModel.CardTransaction1FailedEmail, value, "CardTransaction1FailedEmail") Then
                RaisePropertyChanged("CardTransaction1FailedEmail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransaction1FailedEmail", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction1FailedEmail_Label() As String
        Get
            Dim label As String = ""
            ' The resource default here is the literal "Card Transaction 1Failed Email", shown as
            ' written when nothing overrides it.
            If Not UserGetLabelDsc("CardTransaction1FailedEmail", label) Then
                label = EnsembleViewModel.GetTextString("CardTransaction1FailedEmail", "Card Transaction 1Failed Email")
            End If
            Return label
        End Get
    End Property

    Public Property CardTransaction1FailedEmail_IsChecked As Boolean
        Get
            Return CardTransaction1FailedEmail.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CardTransaction1FailedEmail.HasValue
            ' Unchecking writes Nothing through the full setter, so the line is marked as modified
            ' even if the value was already empty.
            If Not value Then
                Me.CardTransaction1FailedEmail = Nothing
            End If
            RaisePropertyChanged("CardTransaction1FailedEmail_IsChecked")
            RaisePropertyChanged("CardTransaction1FailedEmail_Visible")
            PropertyModified("CardTransaction1FailedEmail_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction1FailedEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1FailedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For example, in Browse mode with no GUID this returns False, hiding the
                    ' field until a value exists.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If CardTransaction1FailedEmail.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction1FailedEmail_ToolTip As String
        Get
            ' Falls back to "Enter CardTransaction1FailedEmail".
            Dim tooltip = UserDefinedToolTip("CardTransaction1FailedEmail")
            If tooltip = "" Then
                tooltip = "Enter CardTransaction1FailedEmail"
            End If
            Return tooltip
        End Get
    End Property

#End Region

#Region "   CardTransaction2FailedEmail"

    ''' <summary>
    ''' Same accessor pattern for CardTransaction2FailedEmail, the last field in this class part.
    ''' </summary>
    <VSEditor("tblCardScheduleLine", "CardTransaction2FailedEmail")>
    Public Property CardTransaction2FailedEmail As Guid?
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.CardTransaction2FailedEmail.HasValue Then
                    Return ItemModel.CardTransaction2FailedEmail
                End If
            ElseIf LKCardScheduleLineViewModel IsNot Nothing Then
                ' Reached only when ItemModel is Nothing, reading "CardTransaction2FailedEmail"
                ' from the lookup view model.
                Return LKCardScheduleLineViewModel.GetValue(Of Guid?)("CardTransaction2FailedEmail")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Dim OldValue = ItemModel.CardTransaction2FailedEmail
            ' The notification fires only on an actual change; the modified flags are set
            ' regardless.
            If ChangePropertyValue(ItemModel.CardTransaction2FailedEmail, value, "CardTransaction2FailedEmail") Then
                RaisePropertyChanged("CardTransaction2FailedEmail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CardTransaction2FailedEmail", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction2FailedEmail_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("CardTransaction2FailedEmail", label) Then
                ' Uses "Card Transaction 2Failed Email" as the default text when UserGetLabelDsc
                ' finds no label.
                label = EnsembleViewModel.GetTextString("CardTransaction2FailedEmail", "Card Transaction 2Failed Email")
            End If
            Return label
        End Get
    End Property

    Public Property CardTransaction2FailedEmail_IsChecked As Boolean
        Get
            Return CardTransaction2FailedEmail.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = CardTransaction2FailedEmail.HasValue
            ' Clearing relies on the CardTransaction2FailedEmail setter, so ItemModel must be
            ' present when unchecking.
            If Not value Then
                Me.CardTransaction2FailedEmail = Nothing
            End If
            RaisePropertyChanged("CardTransaction2FailedEmail_IsChecked")
            ' Raises the visibility name for this field as well, matching the other checked
            ' properties.
            RaisePropertyChanged("CardTransaction2FailedEmail_Visible")
            PropertyModified("CardTransaction2FailedEmail_IsChecked", oldValue, True)
        End Set
    End Property

#End Region

#End Region

End Class
#Region "   View Model Collection"

#End Region
