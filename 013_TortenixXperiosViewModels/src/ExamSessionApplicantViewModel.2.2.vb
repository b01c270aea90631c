' Adds the exam-session applicant's data-entry fields to the view model. Each value property reads
' from ItemModel when one is loaded, then falls back to the LKExamSessionApplicantViewModel row
' looked up by column name, and returns a fixed placeholder in design mode. Setters write only
' into ItemModel, raise change notifications for the property and any properties derived from it,
' and then mark the item, its parent collection and this view model as modified. Labels and
' tooltips prefer user-defined text and otherwise use a language string with an English default.
' The _Visible properties map a user visibility setting to a Boolean, and some also depend on
' ViewMode.
Imports Tortenix.Xperios.Core

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Form Settings Block"

    ''' <summary>
    ''' UserGetLabelDsc fills ReturnStr and returns True when the user has defined a label for the
    ''' field. When it returns False, the language lookup supplies the text, with "Pupil ID" as its
    ''' default. Every _Label property below follows this same two-step lookup.
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("PupilID", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' An empty string from UserDefinedToolTip means no custom tooltip exists, so the language
    ''' string is used. Any non-empty user text is returned unchanged, and every _ToolTip property
    ''' below works the same way.
    ''' </summary>
    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("PupilID")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' The getter checks its sources in a fixed order: design mode, then ItemModel, then the lookup
    ''' row, then Nothing. ItemModel wins even when its Remission is Nothing, so the lookup row is
    ''' read only when no ItemModel is loaded.
    ''' </summary>
    Public Overrides Property Remission As Guid?
        Get
            ' In design mode the getter returns a fixed Guid so that a designer surface can bind
            ' without a loaded record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return If(ItemModel.Remission, Nothing)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' The lookup row is read by the column name "Remission" as a string. Renaming the
                ' column means changing this literal as well.
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Without an ItemModel the assignment is silently dropped, so a view model backed only
            ' by the lookup row is read-only through this property.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so that
                ' PropertyModified can report what the field held before this assignment.
                Dim savedValue As Guid? = ItemModel.Remission
                ' The returned flag controls only whether change notifications are raised. All of
                ' the modification bookkeeping below runs either way.
                Dim changed As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Remission, Value, NameOf(Remission))
                If changed Then
                    RaisePropertyChanged(NameOf(Remission))
                    ' Remission_Visible and the RemissionLK lookup property are computed from
                    ' Remission, so bound controls must be told to re-read them when the id
                    ' changes.
                    RaisePropertyChanged(NameOf(Remission_Visible))
                    RaisePropertyChanged($"{NameOf(Remission)}_RemissionLK")
                End If
                ' These steps also run when changed is False. Assigning the value the field
                ' already holds still marks ItemModel, this view model and an attached
                ' ParentCollection as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is True, so a detached view
                ' model never flags a collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Passing savedValue lets PropertyModified compare the old value with the field's
                ' current value.
                PropertyModified(Of Guid?)(NameOf(Remission), savedValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("Remission", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("Remission")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' For a Decimal the final fallback Return Nothing yields 0. A value of 0 can therefore mean
    ''' either a stored zero or that neither ItemModel nor a lookup row is present.
    ''' </summary>
    Public Overrides Property RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionAmt
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Decimal = ItemModel.RemissionAmt
                Dim changed As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.RemissionAmt, Value, NameOf(RemissionAmt))
                If changed Then
                    RaisePropertyChanged(NameOf(RemissionAmt))
                    ' The _Formatted companion is a display string derived from the amount.
                    ' Without this notification the control shows the old figure, for example
                    ' still "10.00" after the amount changes to 12.5.
                    RaisePropertyChanged($"{NameOf(RemissionAmt)}_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)(NameOf(RemissionAmt), savedValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property RemissionAmt_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("RemissionAmt", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("RemissionAmt")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' This getter and setter follow the same pattern as RemissionAmt: design mode returns 1, and a
    ''' missing source yields 0. A change also refreshes the derived _Formatted text.
    ''' </summary>
    Public Overrides Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscount
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("SiblingDiscount")
            Else
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Decimal = ItemModel.SiblingDiscount
                Dim changed As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.SiblingDiscount, Value, NameOf(SiblingDiscount))
                If changed Then
                    RaisePropertyChanged(NameOf(SiblingDiscount))
                    RaisePropertyChanged($"{NameOf(SiblingDiscount)}_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)(NameOf(SiblingDiscount), savedValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("SiblingDiscount", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("SiblingDiscount")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns the literal "(SiblingDiscountType Value)" as a visible placeholder
    ''' instead of a real code.
    ''' </summary>
    Public Overrides Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountType
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing assignment is ignored before ItemModel is even checked, so this field
            ' cannot be cleared to Nothing through the property. Assigning "" is accepted and
            ' still goes through the full change path.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim savedValue As String = ItemModel.SiblingDiscountType
                    Dim changed As Boolean = ChangePropertyValue(Of String)(ItemModel.SiblingDiscountType, Value, NameOf(SiblingDiscountType))
                    If changed Then
                        RaisePropertyChanged(NameOf(SiblingDiscountType))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)(NameOf(SiblingDiscountType), savedValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("SiblingDiscountType", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("SiblingDiscountType")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' This property follows the same pattern as the other numeric fields but is typed Single. The
    ''' lookup read uses GetValue(Of Single), and a missing source returns 0.
    ''' </summary>
    Public Overrides Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountValue
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
            Else
                ' Return Nothing is converted to 0 for a Single, matching the Decimal fields
                ' above.
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Single = ItemModel.SiblingDiscountValue
                Dim changed As Boolean = ChangePropertyValue(Of Single)(ItemModel.SiblingDiscountValue, Value, NameOf(SiblingDiscountValue))
                If changed Then
                    RaisePropertyChanged(NameOf(SiblingDiscountValue))
                    RaisePropertyChanged($"{NameOf(SiblingDiscountValue)}_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Single)(NameOf(SiblingDiscountValue), savedValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("SiblingDiscountValue", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("SiblingDiscountValue")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' In design mode the getter returns "A". Outside design mode the code is taken from ItemModel
    ''' or the lookup row without any check against the Status_ codes whose visibility is queried
    ''' below.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' As with the other String fields, a Nothing value is discarded, so Status keeps its
            ' previous code.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim savedValue As String = ItemModel.Status
                    Dim changed As Boolean = ChangePropertyValue(Of String)(ItemModel.Status, Value, NameOf(Status))
                    If changed Then
                        RaisePropertyChanged(NameOf(Status))
                        ' A Status change also refreshes Status_Formatted. None of the
                        ' Status_*_Visible properties are notified, because they depend only on
                        ' the user visibility setting and not on the current Status.
                        RaisePropertyChanged($"{NameOf(Status)}_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)(NameOf(Status), savedValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("Status", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Each Status_*_Visible property asks UserCodeCheckVisibility about one status option.
    ''' Notspecified counts as shown, so an option is hidden only when the user setting is
    ''' explicitly Hide.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three listed is treated as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property follows the same mapping as Status_Active_Visible, keyed on
    ''' "Status_Cancelled": Hide gives False, while Show and Notspecified give True.
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_Cancelled")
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
    ''' The same mapping applies here, keyed on "Status_ModificationRequested".
    ''' </summary>
    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_ModificationRequested")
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
    ''' The same mapping applies here, keyed on "Status_RequestedCancellation".
    ''' </summary>
    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status_RequestedCancellation")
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
    ''' The fallback tooltip text is "Enter Status" when no user tooltip is defined.
    ''' </summary>
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("Status")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Unlike the overridden fields above, Subject and its companions are declared new in this
    ''' class. The VSEditor attribute ties Subject to the Subject column of tblExamSessionApplicant.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Subject")>
    Public Property Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return If(ItemModel.Subject, Nothing)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Subject")
            Else
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Guid? = ItemModel.Subject
                Dim changed As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Subject, Value, NameOf(Subject))
                If changed Then
                    RaisePropertyChanged(NameOf(Subject))
                    ' Subject_Visible is notified because in DefaultView it depends on whether
                    ' Subject is set. The SubjectLK name is built the same way as the Remission
                    ' one.
                    RaisePropertyChanged(NameOf(Subject_Visible))
                    RaisePropertyChanged($"{NameOf(Subject)}_SubjectLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Subject), savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("Subject", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' This Boolean is derived from Subject rather than stored separately, which lets a checkbox
    ''' switch the optional subject on and off.
    ''' </summary>
    Public Property Subject_IsChecked As Boolean
        Get
            Return Me.Subject IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The previous checked state is recorded before Subject changes, so that it can be
            ' reported through PropertyModified at the end.
            Dim savedValue As Boolean = (Me.Subject IsNot Nothing)
            ' Unchecking clears Subject through its own setter, which raises the Subject
            ' notifications and the modified flags whenever ItemModel exists.
            If Not value Then
                Subject = Nothing
            Else
                ' With no available subjects, checking only shows a message to the user. Subject
                ' stays Nothing, so the getter still returns False after the box is ticked.
                If AvailableSubjectLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {Subject_Label}", "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    ' Checking picks the first entry of AvailableSubjectLK as the default. For
                    ' example, with three available subjects, index 0 is selected.
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged(NameOf(Subject_SubjectLK))
                End If
            End If
            ' These notifications are raised on every assignment, including the empty-list case,
            ' so a bound checkbox re-reads the getter and reverts to unchecked when no subject was
            ' set.
            RaisePropertyChanged(NameOf(Subject_IsChecked))
            RaisePropertyChanged(NameOf(Subject_Visible))
            ' This call uses the untyped PropertyModified overload and passes the earlier Boolean
            ' state.
            PropertyModified(NameOf(Subject_IsChecked), savedValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hide and Show from the user setting take priority. Only when the setting is Notspecified
    ''' does the view mode decide.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DefaultView the field is visible only when a subject is set. For example,
                    ' a Notspecified setting in DefaultView with Subject Nothing returns False,
                    ' and any other ViewMode returns True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DefaultView
                            If Subject Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback tooltip text is "Enter Subject" when the user has defined none.
    ''' </summary>
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("Subject")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Subsidy follows the same pattern as Remission. A change also refreshes Subsidy_Visible and
    ''' the SubsidyLK lookup property, and ItemModel takes precedence over the lookup row.
    ''' </summary>
    Public Overrides Property Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return If(ItemModel.Subsidy, Nothing)
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Subsidy")
            Else
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Guid? = ItemModel.Subsidy
                Dim changed As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Subsidy, Value, NameOf(Subsidy))
                If changed Then
                    RaisePropertyChanged(NameOf(Subsidy))
                    RaisePropertyChanged(NameOf(Subsidy_Visible))
                    RaisePropertyChanged($"{NameOf(Subsidy)}_SubsidyLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Subsidy), savedValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("Subsidy", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("Subsidy")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' SubsidyAmt follows the Decimal pattern: design mode returns 1, a missing source returns 0,
    ''' and the _Formatted text is refreshed on change.
    ''' </summary>
    Public Overrides Property SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SubsidyAmt
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("SubsidyAmt")
            Else
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Decimal = ItemModel.SubsidyAmt
                Dim changed As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.SubsidyAmt, Value, NameOf(SubsidyAmt))
                If changed Then
                    RaisePropertyChanged(NameOf(SubsidyAmt))
                    RaisePropertyChanged($"{NameOf(SubsidyAmt)}_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)(NameOf(SubsidyAmt), savedValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("SubsidyAmt", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("SubsidyAmt")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Tags follows the String pattern. Design mode returns "(Tags Value)", and no derived property
    ''' is notified when the value changes.
    ''' </summary>
    Public Overrides Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("Tags")
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing value is dropped here, so Tags can be emptied only by assigning "".
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim savedValue As String = ItemModel.Tags
                    Dim changed As Boolean = ChangePropertyValue(Of String)(ItemModel.Tags, Value, NameOf(Tags))
                    If changed Then
                        RaisePropertyChanged(NameOf(Tags))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)(NameOf(Tags), savedValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Tags_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("Tags", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return ReturnStr
        End Get
    End Property

    Public Overrides ReadOnly Property Tags_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("Tags")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' This property is declared in this class with a VSEditor attribute naming the
    ''' TeacherGivenPermission column of tblExamSessionApplicant.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "TeacherGivenPermission")>
    Public Property TeacherGivenPermission As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherGivenPermission
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)("TeacherGivenPermission")
            Else
                ' The Boolean falls back to False both in design mode and when neither ItemModel
                ' nor a lookup row is present.
                Return False
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                Dim savedValue As Boolean = ItemModel.TeacherGivenPermission
                Dim changed As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.TeacherGivenPermission, Value, NameOf(TeacherGivenPermission))
                If changed Then
                    RaisePropertyChanged(NameOf(TeacherGivenPermission))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(TeacherGivenPermission), savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherGivenPermission_Label As String
        Get
            Dim ReturnStr As String = ""
            If Not MyBase.UserGetLabelDsc("TeacherGivenPermission", ReturnStr) Then
                ReturnStr = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
            End If
            Return ReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit Hide from the user setting, or an enum value that is not listed, hides this
    ''' field.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherGivenPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so with a Notspecified setting the field
                    ' shows in every view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DefaultView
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
    ''' The fallback tooltip text is "Enter Teacher Given Permission" when no user-defined tooltip
    ''' exists.
    ''' </summary>
    Public ReadOnly Property TeacherGivenPermission_ToolTip As String
        Get
            Dim ReturnStr As String = MyBase.UserDefinedToolTip("TeacherGivenPermission")
            If ReturnStr = "" Then
                ReturnStr = XperiosLanguage.GetLanguageString("TeacherGivenPermission_ToolTip", "Enter Teacher Given Permission")
            End If
            Return ReturnStr
        End Get
    End Property

#End Region

End Class
