' Wraps one row of a pay-claim approval list in a bindable view model with three parts per field:
' the field's value, its display text and its visibility. Each field property reads from and
' writes through to the typed ItemModel held by the base class. Each write raises change
' notifications, marks the model, the item and (when attached) the parent collection as modified,
' and then reports the old value through PropertyModified. The _Label, _ToolTip, _Visible and
' _Formatted companions first ask the user-override hooks and fall back to language strings or
' built-in rules. ProcessPayClaimAsync sends the row's TeacherID to the proxy to mark the pay as
' processed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' One list item in a TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection; the constructor
''' decides whether it joins the parent's VmList, and that attached state controls whether field
''' edits mark the parent as modified.
''' </summary>
Public Class TeacherPayClaim_SelectPayClaimApprovalsViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"
    ''' <summary>
    ''' Backing store for the SourceID child collection; it is only read and written through the
    ''' public property of the same name, which raises its change notification.
    ''' </summary>
    Private m_TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection As TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection

    ''' <summary>
    ''' Casts the base class's ParentListCollection to the concrete collection type; it is Nothing
    ''' when no parent was assigned, which happens for every item created in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection
        Get
            Return CType(ParentListCollection, TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base ItemModelBase; every field getter and setter below goes through this,
    ''' so assigning a different model switches all field values at once.
    ''' </summary>
    Public Property ItemModel As TeacherPayClaim_SelectPayClaimApprovalsModel
        Get
            Return CType(ItemModelBase, TeacherPayClaim_SelectPayClaimApprovalsModel)
        End Get
        Set(value As TeacherPayClaim_SelectPayClaimApprovalsModel)
            ItemModelBase = value
        End Set
    End Property

#Region "TeacherPayClaim_SelectPayClaimApprovalsModel Properties"

    <VSEditor("", "Duration")>
    Public Property Duration() As Int32
        Get
            ' In design mode a fixed sample value is returned so designers can render the field
            ' without a model.
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' With no model the getter ends without a Return, so Visual Basic gives the Int32
            ' default 0; Duration_Visible in Search mode then treats the field as empty.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            End If
        End Get
        Set(value As Int32)
            ' A write is silently dropped when there is no model; nothing is raised or marked
            ' modified in that case.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Int32
                ' The old value is read before the change call so PropertyModified below receives
                ' the value as it was before this assignment.
                OldValue = ItemModel.Duration

                ' The Duration notification is raised only when ChangePropertyValue reports True;
                ' the modified-marking steps that follow run either way.
                If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                    RaisePropertyChanged("Duration")
                End If

                ' Model, parent and item are all flagged as modified on every non-null-model
                ' assignment, even one that writes the same value back.
                ItemModel.MarkAsModified()
                ' Only an attached item pushes the modified flag up to its parent collection; a
                ' detached item keeps its edits local to itself.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                ' Reports the field name and the pre-change value after all flags are set, so any
                ' handler sees the item already marked as modified.
                PropertyModified("Duration", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label text comes from the user hook when UserGetLabelDsc returns True (the text left in
    ''' LangIndex is returned); otherwise the language lookup with key Duration and default Duration
    ''' is used.
    ''' </summary>
    Public ReadOnly Property Duration_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("Duration", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return LangIndex
        End Get
    End Property
    ''' <summary>
    ''' The visibility decision has three steps: an explicit Hide or Show from the user hook wins;
    ''' Notspecified falls back to ViewMode; any other result reaches the final False.
    ''' </summary>
    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' In Search mode a zero Duration hides the field, e.g. Duration 0
                            ' gives False and Duration 3 gives True; in every other view mode the
                            ' field is shown.
                            If Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when the hook returns a value other than the three handled cases.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A tooltip from the user hook takes priority; only an empty result falls back to the
    ''' localized "Enter Duration" text.
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Duration")
            ' In Visual Basic a Nothing string also compares equal to "", so a hook that returns
            ' Nothing falls back as well.
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            ' Design mode returns a readable placeholder instead of model data.
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"

            If ItemModel IsNot Nothing Then
                ' With no model the getter falls through and returns Nothing for the string.
                Return ItemModel.FirstName
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored before any model access, so the value and all modified
            ' flags stay untouched; an empty string is accepted.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                Dim OldValue As String
                OldValue = ItemModel.FirstName

                If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("FirstName", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("FirstName", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' A Nothing FirstName also counts as "" here, so a row without a model
                            ' hides the field in Search mode.
                            If FirstName = "" Then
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
    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then
                ' Falls back to the localized "Enter First Name" text when no user tooltip is set.
                Return XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            ' LastName follows the same string pattern as FirstName: placeholder in design mode,
            ' Nothing with no model, Nothing writes ignored.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                Dim OldValue As String
                OldValue = ItemModel.LastName

                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("LastName", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("LastName", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides an empty or Nothing LastName; other modes always
                            ' show it.
                            If LastName = "" Then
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
    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for LessonIncome; a user format from UserGetFormattedValue wins, otherwise the
    ''' value is formatted as currency.
    ''' </summary>
    Public ReadOnly Property LessonIncome_Formatted() As String
        Get
            Dim LangIndex As String = ""
            If UserGetFormattedValue("LessonIncome", LangIndex) = False Then
                ' The "c" format uses the current culture, e.g. 12.5 under en-US gives "$12.50"; a
                ' missing model gives the 0 default, so the result is the culture's zero amount.
                Return String.Format("{0:c}", LessonIncome)
            End If
            Return LangIndex
        End Get
    End Property
    <VSEditor("", "LessonIncome")>
    Public Property LessonIncome() As Decimal
        Get
            ' Design mode shows 1 so the currency text renders as a sample.
            If Bootstrapper.IsDesignMode = True Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.LessonIncome
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal
                OldValue = ItemModel.LessonIncome

                ' When the value changes, the formatted companion is notified as well, so bound
                ' currency text refreshes with the raw number.
                If ChangePropertyValue(ItemModel.LessonIncome, value, "LessonIncome") Then
                    RaisePropertyChanged("LessonIncome")
                    RaisePropertyChanged("LessonIncome_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("LessonIncome", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LessonIncome_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("LessonIncome", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("LessonIncome", "Lesson Income")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property LessonIncome_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LessonIncome")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides a zero income; a negative amount is non-zero and
                            ' stays visible.
                            If LessonIncome = 0 Then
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
    Public ReadOnly Property LessonIncome_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LessonIncome")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("LessonIncome_ToolTip", "Enter Lesson Income")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Mobile1() As String
        Get
            ' Mobile1 uses the same string rules as the other text fields.
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.Mobile1
            End If
        End Get
        Set(value As String)
            ' A Nothing phone value is ignored instead of clearing the stored number.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                Dim OldValue As String
                OldValue = ItemModel.Mobile1

                If ChangePropertyValue(ItemModel.Mobile1, value, "Mobile1") Then
                    RaisePropertyChanged("Mobile1")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("Mobile1", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Mobile1_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("Mobile1", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides an empty Mobile1.
                            If Mobile1 = "" Then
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
    Public ReadOnly Property Mobile1_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Mobile1")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("Mobile1_ToolTip", "Enter Mobile 1")
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property PayAmount_Formatted() As String
        Get
            Dim LangIndex As String = ""
            If UserGetFormattedValue("PayAmount", LangIndex) = False Then
                ' Same currency formatting as LessonIncome, e.g. 100 under en-US gives "$100.00".
                Return String.Format("{0:c}", PayAmount)
            End If
            Return LangIndex
        End Get
    End Property
    <VSEditor("", "PayAmount")>
    Public Property PayAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.PayAmount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal
                OldValue = ItemModel.PayAmount

                ' Both PayAmount and PayAmount_Formatted are raised on a real change so the raw
                ' and display bindings stay in step.
                If ChangePropertyValue(ItemModel.PayAmount, value, "PayAmount") Then
                    RaisePropertyChanged("PayAmount")
                    RaisePropertyChanged("PayAmount_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("PayAmount", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PayAmount_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("PayAmount", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property PayAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides a zero PayAmount.
                            If PayAmount = 0 Then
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
    Public ReadOnly Property PayAmount_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PayAmount")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("PayAmount_ToolTip", "Enter Pay Amount")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' With no model the getter falls through to the Guid type's default value, and
            ' ProcessPayClaimAsync would send that value.
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherID
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid
                OldValue = ItemModel.TeacherID

                ' TeacherID has no formatted companion, so only its own notification is raised.
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("TeacherID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("TeacherID", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, TeacherID has no Search-mode check: when the hook
                    ' leaves it unspecified, it is shown in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TeacherID")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property TravelAmount_Formatted() As String
        Get
            Dim LangIndex As String = ""
            If UserGetFormattedValue("TravelAmount", LangIndex) = False Then
                ' Currency formatting as for the other amounts; the user format hook still
                ' overrides it.
                Return String.Format("{0:c}", TravelAmount)
            End If
            Return LangIndex
        End Get
    End Property
    <VSEditor("", "TravelAmount")>
    Public Property TravelAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.TravelAmount
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal
                OldValue = ItemModel.TravelAmount

                ' A real change raises both the raw and the formatted TravelAmount notifications.
                If ChangePropertyValue(ItemModel.TravelAmount, value, "TravelAmount") Then
                    RaisePropertyChanged("TravelAmount")
                    RaisePropertyChanged("TravelAmount_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("TravelAmount", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TravelAmount_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("TravelAmount", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property TravelAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides a zero TravelAmount.
                            If TravelAmount = 0 Then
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
    Public ReadOnly Property TravelAmount_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TravelAmount")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TravelAmount_ToolTip", "Enter Travel Amount")
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Formatted() As String
        Get
            Dim LangIndex As String = ""
            If UserGetFormattedValue("TravelDistance", LangIndex) = False Then
                ' Distance uses the plain "{0}" format, not currency, e.g. 12.5 gives "12.5",
                ' still following current-culture decimal rules.
                Return String.Format("{0}", TravelDistance)
            End If
            Return LangIndex
        End Get
    End Property
    <VSEditor("", "TravelDistance")>
    Public Property TravelDistance() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1

            If ItemModel IsNot Nothing Then
                Return ItemModel.TravelDistance
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal
                OldValue = ItemModel.TravelDistance

                ' The formatted companion is raised together with the raw distance so the plain
                ' text display updates.
                If ChangePropertyValue(ItemModel.TravelDistance, value, "TravelDistance") Then
                    RaisePropertyChanged("TravelDistance")
                    RaisePropertyChanged("TravelDistance_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("TravelDistance", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TravelDistance_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("TravelDistance", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property TravelDistance_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides a zero TravelDistance.
                            If TravelDistance = 0 Then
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
    Public ReadOnly Property TravelDistance_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TravelDistance")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("TravelDistance_ToolTip", "Enter Travel Distance")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public Property WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WorkEmail Value)"

            If ItemModel IsNot Nothing Then
                Return ItemModel.WorkEmail
            End If
        End Get
        Set(value As String)
            ' A Nothing email is ignored rather than clearing the stored address.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then
                Dim OldValue As String
                OldValue = ItemModel.WorkEmail

                If ChangePropertyValue(ItemModel.WorkEmail, value, "WorkEmail") Then
                    RaisePropertyChanged("WorkEmail")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("WorkEmail", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property WorkEmail_Label() As String
        Get
            Dim LangIndex As String = ""
            If UserGetLabelDsc("WorkEmail", LangIndex) = False Then
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If

            Return LangIndex
        End Get
    End Property
    Public ReadOnly Property WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Search
                            ' Search mode hides an empty WorkEmail.
                            If WorkEmail = "" Then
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
    Public ReadOnly Property WorkEmail_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("WorkEmail")
            If ToolTip = "" Then
                Return XperiosLanguage.GetLanguageString("WorkEmail_ToolTip", "Enter Work Email")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Child collection tied to this row; it is held only by this view model and not stored in
    ''' ItemModel, so it does not affect Modified.
    ''' </summary>
    Public Property TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection() As TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection
        Get
            Return m_TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection
        End Get
        Set(value As TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection)
            ' An empty property name is passed to ChangePropertyValue, and the notification is
            ' raised here by its full name when a change is reported.
            If ChangePropertyValue(Of TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection)(m_TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection, value, "") = True Then
                RaisePropertyChanged("TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Passes the root up through the parent collection; a parentless item (for example one built
    ''' in design mode) returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property
#End Region

#Region "Property Change Events"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The ParentCollection parameter hides the property of the same name inside this constructor,
    ''' so Me.ParentCollection below reads the property that was just cast from
    ''' ParentListCollection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As TeacherPayClaim_SelectPayClaimApprovalsViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode no parent is set and nothing is attached, so ParentCollection stays
        ' Nothing and the Attached-guarded parent updates are skipped.
        If Not Bootstrapper.IsDesignMode = True Then
            'Set the Parent and Attached Flag
            ParentListCollection = ParentCollection
            ' Attached must be set here because every field setter checks it before touching the
            ' parent's Modified flag.
            Attached = Attach

            ' Attaching requires a non-Nothing parent; otherwise reaching VmList through
            ' Me.ParentCollection fails.
            If Attach = True Then
                'Add myself to my Parents collection
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' The item type description is assigned before InitialiseViewModel runs, in both design
        ' and runtime mode.
        ItemTypeDsc = "TeacherPayClaim_SelectPayClaimApprovalss"
        InitialiseViewModel()
    End Sub


#End Region

#Region "Commands"

#End Region

    ''' <summary>
    ''' Backing field for a view-only flag; it is not part of ItemModel and is not saved with the
    ''' row.
    ''' </summary>
    Private m_PayclaimProcessed As Boolean
    Public Property PayclaimProcessed As Boolean
        Get
            Return m_PayclaimProcessed
        End Get
        Set(value As Boolean)
            ' An empty name goes to ChangePropertyValue and the notification is raised here
            ' explicitly; the modified flags are not touched, so toggling this does not count as
            ' an edit.
            If ChangePropertyValue(Of Boolean)(m_PayclaimProcessed, value, "") = True Then
                RaisePropertyChanged("PayclaimProcessed")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sends this row's TeacherID to the proxy and returns the server reply unchanged; it does not
    ''' set PayclaimProcessed, so callers decide what to do with the reply.
    ''' </summary>
    Public Async Function ProcessPayClaimAsync() As Task(Of ServerReplyContext)
        ' The proxy lives in a Using block that spans the Await, so it is disposed only after
        ' SetPayProcessedAsync completes or throws.
        Using P As New TeacherPayClaimProxy
            ' TeacherID is read when the call is made; an exception from the proxy goes straight
            ' to the caller.
            Dim R = Await P.SetPayProcessedAsync(TeacherID)
            Return R
        End Using
    End Function

End Class
