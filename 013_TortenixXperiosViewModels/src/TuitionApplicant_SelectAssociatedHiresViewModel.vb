' Wraps one row of a hire-selection model for binding in a list. It exposes three nullable dates,
' five text fields and an integer status, each read from and written to the typed ItemModel. Each
' of these values has companion properties: a label taken from a user override or a language
' lookup, a visibility flag and a tooltip, plus a formatted string and a checkbox for each date.
' Setters push the value into the model, raise change notifications for the value and its
' dependents, then flag the model, the item and, when attached, the parent collection as modified.
' The constructor links the item to its parent collection before initialisation runs, and in
' design mode the getters return fixed placeholder values instead of reading the model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios


''' <summary>
''' The parent link and the model are held in the inherited ParentListCollection and ItemModelBase
''' members; this class adds typed access to them and the per-field behaviour built on top.
''' </summary>
Public Class TuitionApplicant_SelectAssociatedHiresViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel


    ''' <summary>
    ''' Typed view of the inherited ParentListCollection. The constructor sets that link only
    ''' outside design mode, so a design-mode item reads Nothing here; ParentUpdateableViewModel and
    ''' ParentContainerViewModel check for that case.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TuitionApplicant_SelectAssociatedHiresViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed access to the inherited ItemModelBase. Every field getter and setter below goes
    ''' through this property, so while it is Nothing the getters return Nothing (or 0 for the
    ''' status) and the setters do nothing at all.
    ''' </summary>
    Public Property ItemModel As Xperios.Models.TuitionApplicant_SelectAssociatedHiresModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Xperios.Models.TuitionApplicant_SelectAssociatedHiresModel)
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' A user formatting hook gets the first say. Only when UserGetFormattedValue returns False is
    ''' the date formatted here, and an empty date then leaves the empty string.
    ''' </summary>
    Public ReadOnly Property DateProvided_Formatted As String
        Get
            Dim Str As String = ""
            If UserGetFormattedValue("DateProvided", Str) = False Then
                If Me.DateProvided IsNot Nothing Then
                    ' The pattern is a two-digit day, the current UI culture's abbreviated month
                    ' name and a two-digit year, so the design-mode sample date comes out as
                    ' 01-Jan-00 under an English culture.
                    Str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateProvided)
                End If
            End If
            Return Str
        End Get
    End Property

    <VSEditor("tblHireAssignment", "DateProvided")>
    Public Property DateProvided As System.Nullable(Of System.DateTime)
        Get
            ' Design mode short-circuits to a fixed sample date without touching ItemModel, so a
            ' designer shows a value even though no model is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DateProvided.HasValue Then
                    Return ItemModel.DateProvided
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            ' Assigning while there is no model is silently ignored: no notification and no
            ' modified flag.
            If ItemModel IsNot Nothing Then
                ' OldValue is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value the model held before this assignment.
                Dim OldValue As System.Nullable(Of System.DateTime) = ItemModel.DateProvided
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' DateProvided_Formatted and DateProvided_Visible both read this date, so they are
                ' refreshed together with it.
                If ChangePropertyValue(ItemModel.DateProvided, value, "DateProvided") = True Then
                    RaisePropertyChanged("DateProvided")
                    RaisePropertyChanged("DateProvided_Formatted")
                    RaisePropertyChanged("DateProvided_Visible")
                End If
                ' These bookkeeping steps run whether or not ChangePropertyValue reported a
                ' change, so assigning the same date again still marks the model and the item as
                ' modified. The parent collection is flagged only while the item is attached.
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Nullable(Of System.DateTime))("DateProvided", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' A user-supplied label wins when UserGetLabelDsc returns True. Otherwise the language lookup
    ''' is asked for the "DateProvided" key, with "Date Provided" as its default text.
    ''' </summary>
    Public ReadOnly Property DateProvided_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("DateProvided", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return Str
        End Get
    End Property


    ''' <summary>
    ''' Checkbox view of the date: the box is checked exactly when the date has a value, so the
    ''' getter needs no state of its own.
    ''' </summary>
    Public Property DateProvided_IsChecked As Boolean
        Get
            Return Me.DateProvided.HasValue
        End Get
        Set(value As Boolean)
            ' The old checkbox state is read before the date is touched, because afterwards
            ' HasValue already reflects the new state.
            Dim OldValue As Boolean = Me.DateProvided.HasValue
            ' Unchecking clears the date. Checking always stamps today's date at midnight,
            ' replacing any date already stored, so unchecking and then re-checking loses the
            ' original date. Both paths go through the DateProvided setter, which handles the
            ' model update and the modified flags.
            If value = False Then
                Me.DateProvided = Nothing
            Else
                Me.DateProvided = Date.Now.Date
            End If
            ' IsChecked is raised here because the DateProvided setter does not raise it, so
            ' assigning DateProvided directly does not notify bindings to this checkbox.
            RaisePropertyChanged("DateProvided_IsChecked")
            RaisePropertyChanged("DateProvided_Visible")
            PropertyModified(Of Boolean)("DateProvided_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides the result. False and True are fixed answers, while Dynamic
    ''' hides an empty date in Display view mode and shows it in every other mode, so an empty date
    ''' stays visible while it can be entered.
    ''' </summary>
    Public ReadOnly Property DateProvided_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateProvided")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.DateProvided Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any result outside the three handled enum values falls through to here and hides the
            ' field.
            Return False
        End Get
    End Property

    Public ReadOnly Property DateProvided_ToolTip As String
        Get
            ' A user tooltip is used unless it compares equal to "". VB string equality treats
            ' Nothing as equal to "", so a Nothing result also falls back to the fixed text.
            Dim Str As String = UserDefinedToolTip("DateProvided")
            If Str = "" Then Str = "Enter DateProvided"
            Return Str
        End Get
    End Property


    ''' <summary>
    ''' Follows DateProvided_Formatted, but the hook is queried with the key "DateReturnDue", so an
    ''' override for one date column leaves the other two on the default dd-MMM-yy pattern.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Formatted As String
        Get
            Dim Str As String = ""
            If UserGetFormattedValue("DateReturnDue", Str) = False Then
                If Me.DateReturnDue IsNot Nothing Then
                    Str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateReturnDue)
                End If
            End If
            Return Str
        End Get
    End Property

    <VSEditor("tblHireAssignment", "DateReturnDue")>
    Public Property DateReturnDue As System.Nullable(Of System.DateTime)
        Get
            ' In design mode all three date properties return the same fixed sample date, so they
            ' look identical in a designer.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DateReturnDue.HasValue Then
                    Return ItemModel.DateReturnDue
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            ' Same write path as DateProvided: notifications only on a reported change, and
            ' bookkeeping on every call that finds a model.
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Nullable(Of System.DateTime) = ItemModel.DateReturnDue
                If ChangePropertyValue(ItemModel.DateReturnDue, value, "DateReturnDue") = True Then
                    RaisePropertyChanged("DateReturnDue")
                    RaisePropertyChanged("DateReturnDue_Formatted")
                    RaisePropertyChanged("DateReturnDue_Visible")
                End If
                ' The modified flags are set even when the due date is unchanged, so re-assigning
                ' it from a binding still dirties the item and, if attached, its collection.
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Nullable(Of System.DateTime))("DateReturnDue", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Falls back to the "DateReturnDue" language key with "Date Return Due" as the default when no
    ''' user label is supplied.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("DateReturnDue", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
            End If
            Return Str
        End Get
    End Property


    ''' <summary>
    ''' Checking this box on a row with no due date sets DateReturnDue to today at midnight, and
    ''' DateReturnDue_Formatted then shows today in the dd-MMM-yy form. Unchecking sets it back to
    ''' empty.
    ''' </summary>
    Public Property DateReturnDue_IsChecked As Boolean
        Get
            Return Me.DateReturnDue.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.DateReturnDue.HasValue
            If value = False Then
                Me.DateReturnDue = Nothing
            Else
                Me.DateReturnDue = Date.Now.Date
            End If
            RaisePropertyChanged("DateReturnDue_IsChecked")
            RaisePropertyChanged("DateReturnDue_Visible")
            PropertyModified(Of Boolean)("DateReturnDue_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under a Dynamic rule in Display mode, a row with no due date hides this field, while a row
    ''' with any due date shows it.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateReturnDue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.DateReturnDue Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("DateReturnDue")
            ' Nothing or "" from UserDefinedToolTip both give the fixed "Enter DateReturnDue"
            ' text.
            If Str = "" Then Str = "Enter DateReturnDue"
            Return Str
        End Get
    End Property


    ''' <summary>
    ''' A user formatting hook under the "DateReturned" key takes precedence. An empty returned date
    ''' with no hook gives "".
    ''' </summary>
    Public ReadOnly Property DateReturned_Formatted As String
        Get
            Dim Str As String = ""
            If UserGetFormattedValue("DateReturned", Str) = False Then
                If Me.DateReturned IsNot Nothing Then
                    Str = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateReturned)
                End If
            End If
            Return Str
        End Get
    End Property

    <VSEditor("tblHireAssignment", "DateReturned")>
    Public Property DateReturned As System.Nullable(Of System.DateTime)
        Get
            ' The design-mode sample matches the other two dates, and a missing model reads as an
            ' empty date.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DateReturned.HasValue Then
                    Return ItemModel.DateReturned
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            ' Same write path as the other dates. OldValue is read from the model before the
            ' change is applied.
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Nullable(Of System.DateTime) = ItemModel.DateReturned
                ' The formatted text and visibility both depend on DateReturned, so they are
                ' announced together with it when a change is reported.
                If ChangePropertyValue(ItemModel.DateReturned, value, "DateReturned") = True Then
                    RaisePropertyChanged("DateReturned")
                    RaisePropertyChanged("DateReturned_Formatted")
                    RaisePropertyChanged("DateReturned_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Nullable(Of System.DateTime))("DateReturned", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property DateReturned_Label As String
        Get
            Dim Str As String = ""
            ' Without a user label, "DateReturned" is looked up with "Date Returned" as the
            ' default text.
            If UserGetLabelDsc("DateReturned", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("DateReturned", "Date Returned")
            End If
            Return Str
        End Get
    End Property


    Public Property DateReturned_IsChecked As Boolean
        Get
            Return Me.DateReturned.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = Me.DateReturned.HasValue
            If value = False Then
                Me.DateReturned = Nothing
            Else
                Me.DateReturned = Date.Now.Date
            End If
            RaisePropertyChanged("DateReturned_IsChecked")
            RaisePropertyChanged("DateReturned_Visible")
            PropertyModified(Of Boolean)("DateReturned_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In Display mode under a Dynamic rule, a row with no returned date hides this field, while
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property DateReturned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateReturned")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.DateReturned Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateReturned_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("DateReturned")
            ' Fixed fallback text when UserDefinedToolTip gives Nothing or an empty string.
            If Str = "" Then Str = "Enter DateReturned"
            Return Str
        End Get
    End Property

    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public Property Make As String
        Get
            ' Design mode returns the "(Make Value)" placeholder. Otherwise the model's text is
            ' returned as stored, and a missing model gives Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Make Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Make
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before any bookkeeping, so a binding cannot set Make
            ' to Nothing. Assigning "" does go through and marks the item modified.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Make
                ' Only Make itself is announced when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Make, value, "Make") = True Then
                    RaisePropertyChanged("Make")
                End If
                ' As with the dates, these flags are set even when the new text equals the old, as
                ' long as a model exists.
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Make", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Make_Label As String
        Get
            Dim Str As String = ""
            ' Without a user label, "Make" is looked up with "Make" as the default text.
            If UserGetLabelDsc("Make", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property Make_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string equality treats Nothing and "" as equal, so in Display mode
                        ' under a Dynamic rule a missing model, a Nothing value and an empty
                        ' string all hide the field.
                        If Me.Make = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Make_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("Make")
            ' Fixed fallback text when the user tooltip hook yields nothing.
            If Str = "" Then Str = "Enter Make"
            Return Str
        End Get
    End Property

    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public Property Model As String
        Get
            ' Design mode returns the "(Model Value)" placeholder instead of reading
            ' ItemModel.Model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Model Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Model
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as well, so an empty string is the only way to blank this
            ' field through the setter.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Model
                ' Only Model is announced on a reported change. The bookkeeping below runs on
                ' every call that finds a model.
                If ChangePropertyValue(ItemModel.Model, value, "Model") = True Then
                    RaisePropertyChanged("Model")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Model", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Model_Label As String
        Get
            Dim Str As String = ""
            ' Without a user label, "Model" is looked up with "Model" as the default text.
            If UserGetLabelDsc("Model", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property Model_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty or Nothing Model hides the field in Display mode under a
                        ' Dynamic rule. Any non-empty text, even a single space, shows it.
                        If Me.Model = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Model_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("Model")
            If Str = "" Then Str = "Enter Model"
            Return Str
        End Get
    End Property

    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID As String
        Get
            ' Design mode returns the "(RefID Value)" placeholder.
            If Bootstrapper.IsDesignMode = True Then
                Return "(RefID Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RefID
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped before the model is touched. "" is written and flags the item
            ' modified like any other text.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.RefID
                ' Notification is limited to RefID when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.RefID, value, "RefID") = True Then
                    RaisePropertyChanged("RefID")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("RefID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RefID_Label As String
        Get
            Dim Str As String = ""
            ' Without a user label, "RefID" is looked up with "Ref ID" as the default text.
            If UserGetLabelDsc("RefID", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Under a Dynamic rule in Display mode, an empty or Nothing RefID hides
                        ' the field, and any other text shows it.
                        If Me.RefID = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("RefID")
            ' Fixed fallback text when no user tooltip is defined.
            If Str = "" Then Str = "Enter RefID"
            Return Str
        End Get
    End Property

    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc As String
        Get
            ' Design mode returns the "(ResourceDsc Value)" placeholder.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other text fields, Nothing leaves the model and every modified flag
            ' untouched.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ResourceDsc
                ' OldValue was captured just before this call, so PropertyModified sees the text
                ' from before the assignment.
                If ChangePropertyValue(ItemModel.ResourceDsc, value, "ResourceDsc") = True Then
                    RaisePropertyChanged("ResourceDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ResourceDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ResourceDsc", Str) = False Then
                ' Without a user label, the "ResourceDsc" key is looked up with "Resource" as the
                ' default text, so the visible label differs from the property name.
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing and "" both count as empty here, hiding the field in Display
                        ' mode under a Dynamic rule.
                        If Me.ResourceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("ResourceDsc")
            If Str = "" Then Str = "Enter ResourceDsc"
            Return Str
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            ' Design mode returns the "(ResourceGroupDsc Value)" placeholder.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceGroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, and "" is accepted and written to the model.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ResourceGroupDsc
                If ChangePropertyValue(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") = True Then
                    ' ResourceGroupDsc_Visible is raised along with the value, so a display-mode
                    ' binding re-evaluates its empty check as soon as the text changes between
                    ' empty and non-empty.
                    RaisePropertyChanged("ResourceGroupDsc")
                    RaisePropertyChanged("ResourceGroupDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ResourceGroupDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim Str As String = ""
            ' Without a user label, the "ResourceGroupDsc" key is looked up with "Resource Group"
            ' as the default text.
            If UserGetLabelDsc("ResourceGroupDsc", Str) = False Then
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty or Nothing group description hides the field in Display mode
                        ' under a Dynamic rule.
                        If Me.ResourceGroupDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("ResourceGroupDsc")
            If Str = "" Then Str = "Enter ResourceGroupDsc"
            Return Str
        End Get
    End Property

    <VSEditor("tblResource", "ResourceStatus")>
    Public Property ResourceStatus As System.Int32
        Get
            ' Design mode returns the sample status 1 rather than reading the model.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceStatus
            Else
                ' Returning Nothing from an Int32 property yields 0, so an item without a model
                ' reads as status 0.
                Return Nothing
            End If
        End Get
        Set(value As System.Int32)
            ' There is no Nothing guard here because an Int32 cannot be Nothing, so 0 is written
            ' like any other number.
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Int32 = ItemModel.ResourceStatus
                ' Only ResourceStatus is announced when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.ResourceStatus, value, "ResourceStatus") = True Then
                    RaisePropertyChanged("ResourceStatus")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Int32)("ResourceStatus", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceStatus_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ResourceStatus", Str) = False Then
                ' Without a user label, "ResourceStatus" is looked up with "Resource Status" as
                ' the default text.
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Status 0 counts as empty. In Display mode under a Dynamic rule, a status
                        ' of 0, including the 0 read without a model, hides the field, while 1 or
                        ' any other nonzero value, negative ones included, shows it.
                        If Me.ResourceStatus = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("ResourceStatus")
            ' Fixed fallback text when no user tooltip is defined for the status.
            If Str = "" Then Str = "Enter ResourceStatus"
            Return Str
        End Get
    End Property

    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc As String
        Get
            ' Design mode returns the "(ResourceTypeDsc Value)" placeholder.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceTypeDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored before the model check, so it never reaches ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ResourceTypeDsc
                If ChangePropertyValue(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") = True Then
                    RaisePropertyChanged("ResourceTypeDsc")
                    ' Visibility is re-raised with the value because ResourceTypeDsc_Visible tests
                    ' this text for empty in Display mode.
                    RaisePropertyChanged("ResourceTypeDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ResourceTypeDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim Str As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", Str) = False Then
                ' Without a user label, the "ResourceTypeDsc" key is looked up with "Resource
                ' Type" as the default text.
                Str = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return Str
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Nothing and "" both hide the field in Display mode under a Dynamic rule.
                        If Me.ResourceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim Str As String = UserDefinedToolTip("ResourceTypeDsc")
            ' Fixed fallback text when UserDefinedToolTip yields Nothing or "".
            If Str = "" Then Str = "Enter ResourceTypeDsc"
            Return Str
        End Get
    End Property


    ''' <summary>
    ''' Walks up through the parent collection. An item with no collection, such as one built in
    ''' design mode, reads Nothing here instead of failing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same guard as ParentUpdateableViewModel: with no parent collection the container is reported
    ''' as Nothing.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' In design mode the parent link, the Attached flag and list registration are all skipped, so
    ''' the item stays standalone. With Attach False the item keeps its parent reference but is not
    ''' added to VmList, and its setters leave the collection's Modified flag alone.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_SelectAssociatedHiresViewModelCollection,
                          Attach As Boolean)
        MyBase.New()
        If Bootstrapper.IsDesignMode = False Then
            ' The parent link and Attached flag are set before InitialiseViewModel and
            ' DefineMenuToolBar run, so both calls run with ParentCollection already in place.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                ' Each attached construction appends this item to the parent's VmList, which makes
                ' the item part of that collection's list as soon as it exists.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set on every path, including design mode, before initialisation runs.
        ItemTypeDsc = "TuitionApplicant_SelectAssociatedHiress"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a sample item, creating a fresh collection and an empty model each time the property
    ''' is read. Under design mode the constructor ignores the collection and the getters return
    ''' their placeholders, so the empty model's values are not what a designer shows.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectAssociatedHiresViewModel_DesignMode As TuitionApplicant_SelectAssociatedHiresViewModel
        Get
            Dim vm As TuitionApplicant_SelectAssociatedHiresViewModel = New TuitionApplicant_SelectAssociatedHiresViewModel(New TuitionApplicant_SelectAssociatedHiresViewModelCollection, True)
            Dim designModel As Xperios.Models.TuitionApplicant_SelectAssociatedHiresModel = New Xperios.Models.TuitionApplicant_SelectAssociatedHiresModel
            ' The model is attached through ItemModelBase after the constructor has finished, so
            ' initialisation and toolbar setup have already run by this point.
            vm.ItemModelBase = designModel
            Return vm
        End Get
    End Property

End Class
