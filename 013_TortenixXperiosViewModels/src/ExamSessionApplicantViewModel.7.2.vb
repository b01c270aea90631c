' Adds the UI-facing properties for an exam session applicant's sibling discount, status, subject,
' subsidy, subsidy amount and tags. Each value property reads from ItemModel when one exists and
' otherwise from the linked LKExamSessionApplicantViewModel. Setters write only into ItemModel,
' raise change notifications, and set modification flags on the item, the parent collection and
' this view model. The _Label, _ToolTip, _Formatted and _Visible companions first ask user-code
' hooks (UserGetLabelDsc, UserDefinedToolTip, UserGetFormattedValue, UserCodeCheckVisibility) and
' fall back to language lookups or built-in rules. The _IsChecked properties switch a nullable
' Guid reference on or off through its lookup property.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class ExamSessionApplicantViewModel


#Region " Properties "


    ' ######################################################################
    Public Overrides ReadOnly property SiblingDiscountType_Visible as Boolean
        Get

            ' The user-code visibility hook is asked first. Its Always and Never results return at
            ' once, and only Default applies the built-in rule below.
            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    ' In Edit mode an empty discount type hides the field. VB's = treats Nothing
                    ' as equal to "", so an unset value hides it too; every other view mode shows
                    ' it.
                    If ViewMode = ViewModeEnum.Edit Then
                        If SiblingDiscountType = "" Then Return False
                    End If

                    return True
            End Select

            ' Reached only when the hook returns a value outside the three handled cases.
            Return False
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SiblingDiscountType_ToolTip as String
        Get
            ' A user-defined tooltip wins; an empty result falls back to the localized
            ' "SiblingDiscountType_ToolTip" string.
            Dim msg As String = UserDefinedToolTip("SiblingDiscountType")
            If msg = "" Then
                msg = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "")
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property SiblingDiscountValue_Formatted As String
        Get
            Dim vl As String = ""
            ' A formatting hook that returns True supplies the text in vl, which skips the default
            ' format below.
            If UserGetFormattedValue("SiblingDiscountValue", vl) Then Return vl

            ' The plain "{0}" format follows the current culture, so 0.5 shows as "0.5" or "0,5"
            ' depending on the decimal separator.
            Return String.Format("{0}", SiblingDiscountValue)
        End Get
    End Property

    ' ######################################################################
    Public Overrides Property [SiblingDiscountValue] As Single
        Get
            ' Design mode returns a fixed sample value so bound controls render without data.
            If Bootstrapper.IsDesignMode Then Return 1
    
        ' Try Direct ItemModel
            If ItemModel IsNot Nothing Then Return ItemModel.SiblingDiscountValue
        
        ' Try Linked
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
    
            ' With neither ItemModel nor a linked view model, Nothing converts to the Single
            ' default, 0.
            Return Nothing
        End Get

        Set(ByVal value As Single)
            ' Without an ItemModel the assignment is dropped silently; the linked view model is
            ' never written.
            If ItemModel Is Nothing Then  Return
    
            ' The old value is captured before ChangePropertyValue writes the new one, so
            ' PropertyModified receives the prior value.
            Dim oldValue = ItemModel.SiblingDiscountValue
            ' Notifications for the value and its formatted text are raised only when
            ' ChangePropertyValue returns True. The bookkeeping after End If runs on every
            ' assignment that gets past the ItemModel check, so even an unchanged value marks the
            ' item, the parent collection and this view model as modified.
            If ChangePropertyValue(Of Single)(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
                RaisePropertyChanged("SiblingDiscountValue")
                RaisePropertyChanged("SiblingDiscountValue_Formatted")
            End If

            ItemModel.MarkAsModified()
            ' ParentCollection is touched only while Attached, so a detached item needs no parent.
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SiblingDiscountValue", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SiblingDiscountValue_Label as String
        Get
            Dim msg As String = ""
            ' A label hook returning True supplies msg; otherwise the localized string keyed
            ' "SiblingDiscountValue" is used.
            If Not UserGetLabelDsc("SiblingDiscountValue", msg) Then
                msg =  XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value" )
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SiblingDiscountValue_Visible as Boolean
        Get

            ' Same hook-first pattern as the other visibility properties. In Edit mode a zero
            ' value hides the field, for example 0 hides it while 0.1 shows it.
            Select Case UserCodeCheckVisibility("SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = ViewModeEnum.Edit Then
                        If SiblingDiscountValue = 0 Then Return False
                    End If

                    return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SiblingDiscountValue_ToolTip as String
        Get
            ' Only a user-defined tooltip is ever shown; with none the result is an empty string.
            Dim msg As String = UserDefinedToolTip("SiblingDiscountValue")
            If msg = "" Then
                msg =  ""
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim vl As String = ""
            ' The formatting hook overrides the code-to-text mapping below.
            If UserGetFormattedValue("Status", vl) Then Return vl
            
            ' A null Status yields an empty string before the Select is reached.
            If Status Is Nothing Then Return ""
            
            ' Each single-letter code maps to display text, so "M" becomes "Modification
            ' Requested". Any other code, including "", gives "".
            Select Case Status
                Case "A" : Return "Active"
                Case "C" : Return "Cancelled"
                Case "M" : Return "Modification Requested"
                Case "R" : Return "Requested Cancellation"
            End Select
            
            Return ""
        End Get
    End Property

    ' ######################################################################
    Public Overrides Property [Status] As String
        Get
            ' Design mode shows the "A" code, which Status_Formatted renders as "Active".
            If Bootstrapper.IsDesignMode Then Return "A"
    
        ' Try Direct ItemModel
            If ItemModel IsNot Nothing Then Return ItemModel.Status
        
        ' Try Linked
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of String)("Status")
    
            ' Same read order as SiblingDiscountValue, but here Nothing stays a null string.
            Return Nothing
        End Get

        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely: Status cannot be set to null through this
            ' setter, and nothing is marked modified.
            If Value is Nothing Then Return
            If ItemModel Is Nothing Then  Return
    
            Dim oldValue = ItemModel.Status
            ' Status_Formatted is notified along with Status because its text is derived from the
            ' code.
            If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
                RaisePropertyChanged("Status_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Status", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property Status_Label as String
        Get
            Dim msg As String = ""
            ' A label hook returning True supplies msg; otherwise the localized "Status" string is
            ' used.
            If Not UserGetLabelDsc("Status", msg) Then
                msg =  XperiosLanguage.GetLanguageString("Status", "Status" )
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property Status_Visible as Boolean
        Get

            ' Default rule: in Edit mode an empty or null Status hides the field, and any other
            ' mode shows it.
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = ViewModeEnum.Edit Then
                        If Status = "" Then Return False
                    End If

                    return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property Status_Active_Visible As Boolean
        Get

            ' Visibility of the individual Active option. Unlike the field-level rules, the
            ' Default case shows it whatever the view mode or current value, and the next three
            ' properties apply the same rule to the other codes.
            Select Case UserCodeCheckVisibility("Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get

            ' Same rule for the Cancelled option, keyed "Status_Cancelled".
            Select Case UserCodeCheckVisibility("Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get

            ' Same rule for the Modification Requested option, keyed
            ' "Status_ModificationRequested".
            Select Case UserCodeCheckVisibility("Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get

            ' Same rule for the Requested Cancellation option, keyed
            ' "Status_RequestedCancellation".
            Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default : Return True
            End Select

            Return False
        End Get
    End Property
    
    ' ######################################################################
    Public Overrides ReadOnly property Status_ToolTip as String
        Get
            ' A user tooltip wins; otherwise the localized "Status_ToolTip" text is used.
            Dim msg As String = UserDefinedToolTip("Status")
            If msg = "" Then
                msg =  XperiosLanguage.GetLanguageString("Status_ToolTip", "A-Active, C-Cancelled")
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    <VSEditor("tblExamSessionApplicant", "Subject")>
    Public Property [Subject] As Nullable(Of Guid)
        Get
            ' Design mode returns a constant Guid so bound controls have a value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

        ' Try Direct ItemModel
            If ItemModel IsNot Nothing Then
                ' When ItemModel exists its value is returned even if empty; the linked view model
                ' is consulted only when there is no ItemModel.
                If ItemModel.Subject.HasValue Then
                    Return ItemModel.Subject
                Else
                    Return Nothing
                End If
            End If

            ' Try Linked
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Subject")

            Return Nothing
        End Get

        Set(ByVal value As Nullable(Of Guid))
            If ItemModel Is Nothing Then  Return
    
            Dim oldValue = ItemModel.Subject
            ' Subject_Visible and the lookup property are notified too, because Edit-mode
            ' visibility depends on whether Subject has a value and a bound selector must refresh.
            If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Subject, value, "Subject") Then
                RaisePropertyChanged("Subject")
                RaisePropertyChanged("Subject_Visible")
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Subject", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public ReadOnly Property Subject_Label As String
        Get
            Dim vl As String = ""
            ' A label hook returning True supplies vl; otherwise the localized "Subject" string is
            ' used.
            If Not UserGetLabelDsc("Subject", vl) Then vl = XperiosLanguage.GetLanguageString("Subject", "Subject" )
            Return vl
        End Get
    End Property

    ' ######################################################################
    Public Property Subject_IsChecked As Boolean
        Get
            ' The checkbox state is derived, not stored: it is checked exactly when Subject holds
            ' a value.
            Return Subject.HasValue
        End Get

        Set(ByVal value As Boolean)
            ' Captured before any change so PropertyModified reports the previous checked state.
            Dim oldValue = Subject.HasValue
    
            ' Unchecking clears the reference through the Subject setter, which does the model
            ' bookkeeping.
            If value = False Then
                Subject = Nothing

            ElseIf AvailableSubjectLK.Count = 0 Then
                ' With no lookup entries a message is shown and Subject is left as it was. The
                ' notifications below then make a bound checkbox re-read Subject_IsChecked, so a
                ' box checked over an empty Subject reverts to unchecked.
                BaseViewModel.DisplayMessage($"Select {Subject_Label}", "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")

            Else
                ' Otherwise the entry at index 0 of AvailableSubjectLK is assigned through
                ' Subject_SubjectLK. For example, with three subjects available the first one is
                ' chosen.
                Subject_SubjectLK = AvailableSubjectLK(0)
                RaisePropertyChanged("Subject_SubjectLK")

            End If

            ' Raised on every path, including the message path, so the checkbox and field
            ' visibility always re-sync.
            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")
            PropertyModified("Subject_IsChecked", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Default rule: in Edit mode a Subject without a value hides the field;
                    ' otherwise it is shown. Checking Subject_IsChecked therefore makes it
                    ' visible.
                    If ViewMode = ViewModeEnum.Edit AndAlso Subject.HasValue = False Then Return  False
                    Return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property Subject_ToolTip As String
        Get
            ' Only a user-defined tooltip is shown; with none the result is empty.
            Dim vl As String = UserDefinedToolTip("Subject")
            If vl = "" Then vl = ""

            Return vl
        End Get
    End Property

    ' ######################################################################
    Public Overrides Property [Subsidy] As Nullable(Of Guid)
        Get
            ' Subsidy follows the same pattern as Subject: design-mode constant, then ItemModel,
            ' then the linked view model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

        ' Try Direct ItemModel
            If ItemModel IsNot Nothing Then
                ' An existing ItemModel is authoritative even when its Subsidy is empty.
                If ItemModel.Subsidy.HasValue Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            End If

            ' Try Linked
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("Subsidy")

            Return Nothing
        End Get

        Set(ByVal value As Nullable(Of Guid))
            ' Without an ItemModel the assignment is dropped and nothing is marked modified.
            If ItemModel Is Nothing Then  Return
    
            Dim oldValue = ItemModel.Subsidy
            ' Visibility and the lookup property are notified along with the value, because both
            ' depend on it.
            If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Subsidy, value, "Subsidy") Then
                RaisePropertyChanged("Subsidy")
                RaisePropertyChanged("Subsidy_Visible")
                RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Subsidy", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property Subsidy_Label as String
        Get
            Dim msg As String = ""
            ' A label hook returning True supplies msg; otherwise the localized "Subsidy" string
            ' is used.
            If Not UserGetLabelDsc("Subsidy", msg) Then
                msg =  XperiosLanguage.GetLanguageString("Subsidy", "Subsidy" )
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    Public Overrides property Subsidy_IsChecked as Boolean
        Get
            ' Checked exactly when Subsidy holds a value.
            Return Subsidy.HasValue
        End Get

        Set(ByVal value As Boolean)
            Dim oldValue = Subsidy.HasValue
    
            ' Unchecking clears Subsidy through its setter, which records the modification.
            If value = False Then
                Subsidy = Nothing

            ElseIf AvailableSubsidyLK.Count = 0 Then
                ' With no subsidy lookups a message is shown and Subsidy is left unchanged, so the
                ' checkbox re-reads as unchecked if it was empty.
                BaseViewModel.DisplayMessage($"Select {Subsidy_Label}", "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")

            Else
                ' Otherwise the first available subsidy entry is assigned through
                ' Subsidy_SubsidyLK.
                Subsidy_SubsidyLK = AvailableSubsidyLK(0)
                RaisePropertyChanged("Subsidy_SubsidyLK")

            End If

            ' Raised on every path so bound controls re-read the derived state.
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            PropertyModified("Subsidy_IsChecked", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public Overrides ReadOnly Property Subsidy_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In Edit mode an empty Subsidy hides the field; other modes show it.
                    If ViewMode = ViewModeEnum.Edit AndAlso Subsidy.HasValue = False Then Return  False
                    Return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            ' Only a user-defined tooltip is shown; with none the result is empty.
            Dim vl As String = UserDefinedToolTip("Subsidy")
            If vl = "" Then vl = ""

            Return vl
        End Get
    End Property

    ' ######################################################################
    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim vl As String = ""
            ' The formatting hook overrides the currency format below.
            If UserGetFormattedValue("SubsidyAmt", vl) Then Return vl

            ' "{0:c}" uses the current culture's currency format, so 12.5 shows as "$12.50" under
            ' en-US.
            Return String.Format("{0:c}", SubsidyAmt)
        End Get
    End Property

    ' ######################################################################
    Public Overrides Property [SubsidyAmt] As Decimal
        Get
            ' Design mode returns a sample amount of 1.
            If Bootstrapper.IsDesignMode Then Return 1
    
        ' Try Direct ItemModel
            If ItemModel IsNot Nothing Then Return ItemModel.SubsidyAmt
        
        ' Try Linked
            If LKExamSessionApplicantViewModel IsNot Nothing Then Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("SubsidyAmt")
    
            ' With no source, Nothing converts to the Decimal default, 0.
            Return Nothing
        End Get

        Set(ByVal value As Decimal)
            ' Without an ItemModel the assignment is dropped silently.
            If ItemModel Is Nothing Then  Return
    
            Dim oldValue = ItemModel.SubsidyAmt
            ' Notifications are raised only on a reported change, but the modification flags below
            ' are set on every assignment that reaches them.
            If ChangePropertyValue(Of Decimal)(ItemModel.SubsidyAmt, value, "SubsidyAmt") Then
                RaisePropertyChanged("SubsidyAmt")
                RaisePropertyChanged("SubsidyAmt_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SubsidyAmt", oldValue, True)
        End Set
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SubsidyAmt_Label as String
        Get
            Dim msg As String = ""
            If Not UserGetLabelDsc("SubsidyAmt", msg) Then
                ' A label hook returning True supplies msg; otherwise the localized "SubsidyAmt"
                ' string is used.
                msg =  XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt" )
            End If
    
            Return msg
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SubsidyAmt_Visible as Boolean
        Get

            Select Case UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = ViewModeEnum.Edit Then
                        ' In Edit mode a zero amount hides the field, so 0.00 hides it while 0.01
                        ' shows it.
                        If SubsidyAmt = 0 Then Return False
                    End If

                    return True
            End Select

            Return False
        End Get
    End Property

    ' ######################################################################
    Public Overrides ReadOnly property SubsidyAmt_ToolTip as String
        Get
            ' Only a user-defined tooltip is shown; with none the result is empty.
            Dim msg As String = UserDefinedToolTip("SubsidyAmt")
            If msg = "" Then
                msg =  ""
            End If
    
            Return msg
        End Get
    End Property



    ' ######################################################################
    Public Overrides ReadOnly property Tags_Visible as Boolean
        Get

            ' The hook decides first; in the Default case, Edit mode hides empty or null Tags and
            ' every other mode shows them.
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default

                    If ViewMode = ViewModeEnum.Edit Then
                        If Tags = "" Then Return False
                    End If

                    return True
            End Select

            Return False
        End Get
    End Property
    






#End Region

End Class
