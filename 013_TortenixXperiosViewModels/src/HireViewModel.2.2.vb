#Region " Imports "

Imports Tortenix.Xperios.Core

#End Region

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    '##############################################################################
    '#####                         IPupilActivityViewModel                    #####
    '#####                         Property Overrides                         #####
    '##############################################################################

    'PUT ALL PLUGINS HERE - DO NOT PUT PLUGINS INTO THE GENERATED PART CLASSES

    #Region " GoodsValue "

    ' Copy code between here to region end

    Public Overrides Property GoodsValue As Decimal
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified gets
                ' the value from before this assignment. Reading it after the call could give
                ' listeners the new value twice.
                Dim previousValue As Decimal = Me.ItemModel.GoodsValue
                Dim changed As Boolean = Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.GoodsValue, value, NameOf(Me.GoodsValue))

                ' Change events fire only when ChangePropertyValue reports a difference. The
                ' modified flags and PropertyModified below run on every assignment, including one
                ' that repeats the current value.
                If changed Then
                    Me.RaisePropertyChanged(NameOf(GoodsValue))
                    ' The formatted text is derived from GoodsValue. Bindings to
                    ' "GoodsValue_Formatted" must be told to refresh too, or they keep showing the
                    ' old amount.
                    Me.RaisePropertyChanged(NameOf(GoodsValue) & "_Formatted")
                End If

                Me.ItemModel.MarkAsModified()                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                          'property changes also change this VM
                Me.PropertyModified(Of Decimal)(NameOf(Me.GoodsValue), previousValue, True)      ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' Design mode is checked first so a designer shows placeholder data without an item
            ' model. The placeholder comes from a string converted at run time by VB's conversion
            ' rules, which follow the current culture.
            If Bootstrapper.IsDesignMode Then Return CType("0.00", Decimal)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.GoodsValue
            ' With no item model the value is looked up by name on the linked hire view model.
            ' This path only serves reads, because the setter writes only to the item model.
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Decimal)(NameOf(Me.GoodsValue))
            ' Returning Nothing from a Decimal property yields 0. Having neither model nor linked
            ' view model therefore reads the same as a stored 0.00.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property GoodsValue_Label As String
        Get
            Dim LabelDsc As String = ""

            ' A user-defined label wins when UserGetLabelDsc returns True, and LabelDsc is
            ' returned as it stands. Otherwise the language string under key "GoodsValue" is used,
            ' with "Goods Value" as the fallback text.
            If UserGetLabelDsc(NameOf(Me.GoodsValue), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property

    Public Overrides ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.GoodsValue))

            ' An empty string from UserDefinedToolTip means no user tip is set. The language
            ' lookup key is the property name plus "_ToolTip", here "GoodsValue_ToolTip", with
            ' "Enter Goods Value" as the fallback.
            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.GoodsValue) & "_ToolTip", "Enter Goods Value")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " HireID "

    'Copy code between here to region end

    <VSEditor("tblHire", "HireID")>
    Public Overloads Property HireID As Guid
        Set(value As Guid)
            ' With no item model the assigned value is dropped. Nothing is stored, no change event
            ' is raised and no modified flag is set, even when a linked hire view model is present
            ' and the getter reads from it.
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Guid = Me.ItemModel.HireID
                Dim changed As Boolean = Me.ChangePropertyValue(Of Guid)(Me.ItemModel.HireID, value, NameOf(Me.HireID))

                If changed Then Me.RaisePropertyChanged(NameOf(Me.HireID))

                Me.ItemModel.MarkAsModified()                                                  'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                        'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                              'property changes also change this VM
                Me.PropertyModified(Of Guid)(NameOf(Me.HireID), previousValue, True)                 ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.HireID
            ' Unlike every other field, this fallback reads the linked hire view model's value
            ' under the name "ID", not under the property name "HireID". Renaming either side
            ' breaks the read silently.
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Guid)("ID")
            ' For this non-nullable Guid, Nothing becomes the type's default value. Callers cannot
            ' tell an unloaded record from a stored default.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            ' Same resolution order as the other labels: a user label first, then the language
            ' string "HireID" with fallback "Hire ID".
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.HireID), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
        End Get
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            ' Visibility resolves as follows: Hide gives False, Show gives True, and Notspecified
            ' gives True in every view mode. Any other result falls out of the Select and returns
            ' False, so a new enum member would hide the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.HireID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.HireID))

            ' As for the other tooltips, any non-empty user tip is returned unchanged, and only an
            ' empty one falls through to the language lookup.
            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.HireID) & "_ToolTip", "Enter Hire ID")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " LeaveReason "

    ' Copy code between here to region end

    Public Overrides Property LeaveReason As Guid?
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Guid? = Me.ItemModel.LeaveReason
                Dim changed As Boolean = Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.LeaveReason, value, NameOf(Me.LeaveReason))

                If changed Then
                    Me.RaisePropertyChanged(NameOf(LeaveReason))
                    ' LeaveReason's visibility and its lookup display both depend on this value,
                    ' so they are refreshed together. Otherwise a bound list or hidden field would
                    ' keep the previous state.
                    Me.RaisePropertyChanged(NameOf(LeaveReason) & "_Visible")
                    Me.RaisePropertyChanged(NameOf(LeaveReason) & "_LeaveReasonLK")
                End If

                Me.ItemModel.MarkAsModified()                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                          'property changes also change this VM
                Me.PropertyModified(Of Guid?)(NameOf(Me.LeaveReason), previousValue, True)       ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The design-mode placeholder is parsed from a fixed literal and does not depend on
            ' the item model or the linked view model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LeaveReason
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Guid?)(NameOf(Me.LeaveReason))
            ' For this nullable field, Nothing means "no value" and is kept distinct from any
            ' Guid.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LeaveReason), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LeaveReason))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LeaveReason) & "_ToolTip", "Enter Leave Reason")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " LeaveReasonInfo "

    ' Copy code between here to region end

    Public Overrides Property LeaveReasonInfo As String
        Set(ByVal value As String)
            ' Like the other setters, this one does nothing when ItemModel is Nothing. A string
            ' field assigned before the model is loaded is lost, not queued.
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As String = Me.ItemModel.LeaveReasonInfo
                Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.LeaveReasonInfo, value, NameOf(Me.LeaveReasonInfo))

                If changed Then Me.RaisePropertyChanged(NameOf(LeaveReasonInfo))

                Me.ItemModel.MarkAsModified()                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                          'property changes also change this VM
                Me.PropertyModified(Of String)(NameOf(Me.LeaveReasonInfo), previousValue, True)  ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The design-mode text is shown only in the designer and is never written to the item
            ' model.
            If Bootstrapper.IsDesignMode Then Return CType("(LeaveReasonInfo Value)", String)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LeaveReasonInfo
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of String)(NameOf(Me.LeaveReasonInfo))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LeaveReasonInfo), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LeaveReasonInfo))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LeaveReasonInfo) & "_ToolTip", "Enter Leave Reason Info")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " LeaveRequestDate "

    ' Copy code between here to region end

    Public Overrides Property LeaveRequestDate As Date?
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Date? = Me.ItemModel.LeaveRequestDate
                Dim changed As Boolean = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LeaveRequestDate, value, NameOf(Me.LeaveRequestDate))

                ' A change to the request date can alter both its formatted text and whether the
                ' field is shown, so all three bindings are refreshed.
                If changed Then
                    Me.RaisePropertyChanged(NameOf(LeaveRequestDate))
                    Me.RaisePropertyChanged(NameOf(LeaveRequestDate) & "_Formatted")
                    Me.RaisePropertyChanged(NameOf(LeaveRequestDate) & "_Visible")
                End If

                Me.ItemModel.MarkAsModified()                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                          'property changes also change this VM
                Me.PropertyModified(Of Date?)(NameOf(Me.LeaveRequestDate), previousValue, True)  ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The placeholder date is converted from text with the current culture, the same way
            ' as the other design-mode values.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LeaveRequestDate
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Date?)(NameOf(Me.LeaveRequestDate))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LeaveRequestDate), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LeaveRequestDate))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LeaveRequestDate) & "_ToolTip", "Enter Leave Request Date")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " LeaveRequestInfo "

    ' Copy code between here to region end

    Public Overrides Property LeaveRequestInfo As String
        Set(ByVal value As String)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As String = Me.ItemModel.LeaveRequestInfo
                Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.LeaveRequestInfo, value, NameOf(Me.LeaveRequestInfo))

                If changed Then Me.RaisePropertyChanged(NameOf(LeaveRequestInfo))

                Me.ItemModel.MarkAsModified()                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                          'property changes also change this VM
                Me.PropertyModified(Of String)(NameOf(Me.LeaveRequestInfo), previousValue, True)  ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return CType("(LeaveRequestInfo Value)", String)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LeaveRequestInfo
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of String)(NameOf(Me.LeaveRequestInfo))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LeaveRequestInfo), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LeaveRequestInfo))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LeaveRequestInfo) & "_ToolTip", "Enter Leave Request Info")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " LeaveRequestNotificationDate "

    ' Copy code between here to region end

    Public Overrides Property LeaveRequestNotificationDate As Date?
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Date? = Me.ItemModel.LeaveRequestNotificationDate
                Dim changed As Boolean = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.LeaveRequestNotificationDate, value, NameOf(Me.LeaveRequestNotificationDate))

                ' Same dependency as LeaveRequestDate: the formatted and visibility bindings
                ' follow this date and refresh only when it actually changes.
                If changed Then
                    Me.RaisePropertyChanged(NameOf(LeaveRequestNotificationDate))
                    Me.RaisePropertyChanged(NameOf(LeaveRequestNotificationDate) & "_Formatted")
                    Me.RaisePropertyChanged(NameOf(LeaveRequestNotificationDate) & "_Visible")
                End If

                Me.ItemModel.MarkAsModified()                                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                                          'property changes also change this VM
                Me.PropertyModified(Of Date?)(NameOf(Me.LeaveRequestNotificationDate), previousValue, True)      ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LeaveRequestNotificationDate
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Date?)(NameOf(Me.LeaveRequestNotificationDate))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LeaveRequestNotificationDate), LabelDsc) = True Then Return LabelDsc

            ' The lookup key stays the property name while the fallback text is the shorter
            ' "Notification". A translation entry under "LeaveRequestNotificationDate" replaces
            ' this label.
            Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LeaveRequestNotificationDate))

            If user_tip = "" Then
                ' The fallback tooltip here describes the field instead of following the "Enter
                ' ..." pattern the other fields use.
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LeaveRequestNotificationDate) & "_ToolTip", "Date the leave request was made")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " LedgerCode "

    'Copy code between here to region end

    Public Overrides Property LedgerCode As Guid?
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Guid? = Me.ItemModel.LedgerCode
                Dim changed As Boolean = Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.LedgerCode, value, NameOf(Me.LedgerCode))

                ' The ledger code drives both the visibility binding and the "_LedgerCodeLK"
                ' lookup display, so both are refreshed with the code itself.
                If changed Then
                    Me.RaisePropertyChanged(NameOf(Me.LedgerCode))
                    Me.RaisePropertyChanged(NameOf(Me.LedgerCode) & "_Visible")
                    Me.RaisePropertyChanged(NameOf(Me.LedgerCode) & "_LedgerCodeLK")
                End If

                Me.ItemModel.MarkAsModified()                                                  'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                        'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                              'property changes also change this VM
                Me.PropertyModified(Of Guid?)(NameOf(Me.LedgerCode), previousValue, True)            ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LedgerCode
            ' The fallback keeps the nullable type, so a missing ledger code on the linked view
            ' model stays Nothing instead of becoming a default Guid.
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Guid?)(NameOf(Me.LedgerCode))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LedgerCode_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LedgerCode), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property

    Public Overrides ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LedgerCode))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LedgerCode) & "_ToolTip", "Enter Ledger Code")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    '##############################################################################
    '#####                             HireViewModel                          #####
    '#####                         Property Overrides                         #####
    '##############################################################################

    'PUT ALL PLUGINS HERE - DO NOT PUT PLUGINS INTO THE GENERATED PART CLASSES

    #Region " LinkedHire "

    'Copy code between here to region end

    <VSEditor("tblHire", "LinkedHire")>
    Public Overloads Property LinkedHire As Boolean
        Set(value As Boolean)
            ' LinkedHire is stored only on the item model. Without one, toggling it has no effect
            ' and raises no event.
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Boolean = Me.ItemModel.LinkedHire
                Dim changed As Boolean = Me.ChangePropertyValue(Of Boolean)(Me.ItemModel.LinkedHire, value, NameOf(Me.LinkedHire))

                If changed Then Me.RaisePropertyChanged(NameOf(Me.LinkedHire))

                Me.ItemModel.MarkAsModified()                                                  'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                        'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                              'property changes also change this VM
                Me.PropertyModified(Of Boolean)(NameOf(Me.LinkedHire), previousValue, True)          ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The designer shows the box unticked.
            If Bootstrapper.IsDesignMode Then Return CType(False, Boolean)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.LinkedHire
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Boolean)(NameOf(Me.LinkedHire))
            ' For Boolean, Nothing yields False, identical to a stored False.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LinkedHire_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.LinkedHire), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
        End Get
    End Property

    Public ReadOnly Property LinkedHire_Visible As Boolean
        Get
            ' Same rule as HireID_Visible: only Hide, or an enum value outside the three handled
            ' cases, makes LinkedHire invisible.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.LinkedHire))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Edit Then Return True
                    Return True
                Case Else
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property LinkedHire_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.LinkedHire))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.LinkedHire) & "_ToolTip", "Enter Linked Hire")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    '##############################################################################
    '#####                         IPupilActivityViewModel                    #####
    '#####                         Property Overrides                         #####
    '##############################################################################

    'PUT ALL PLUGINS HERE - DO NOT PUT PLUGINS INTO THE GENERATED PART CLASSES

    #Region " MultiDiscount "

    ' Copy code between here to region end

    Public Overrides Property MultiDiscount As Decimal
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Decimal = Me.ItemModel.MultiDiscount
                Dim changed As Boolean = Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.MultiDiscount, value, NameOf(Me.MultiDiscount))

                ' MultiDiscount has a formatted counterpart that must refresh with it. Nothing
                ' else is raised, because no visibility property depends on it here.
                If changed Then
                    Me.RaisePropertyChanged(NameOf(MultiDiscount))
                    Me.RaisePropertyChanged(NameOf(MultiDiscount) & "_Formatted")
                End If

                Me.ItemModel.MarkAsModified()                                              'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                    'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                          'property changes also change this VM
                Me.PropertyModified(Of Decimal)(NameOf(Me.MultiDiscount), previousValue, True)   ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The design-mode discount of 1 is converted from text at run time.
            If Bootstrapper.IsDesignMode Then Return CType("1", Decimal)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.MultiDiscount
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Decimal)(NameOf(Me.MultiDiscount))
            ' With no model and no linked view model this returns 0, which reads the same as a
            ' stored zero discount.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.MultiDiscount), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.MultiDiscount))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.MultiDiscount) & "_ToolTip", "Enter Multi Discount")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " MultiDiscountType "

    ' Copy code between here to region end

    Public Overrides Property MultiDiscountType As String
        Set(ByVal value As String)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As String = Me.ItemModel.MultiDiscountType
                Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.MultiDiscountType, value, NameOf(Me.MultiDiscountType))

                ' MultiDiscountType, though a string, has a "_Formatted" counterpart refreshed
                ' with it. Binding targets for the formatted text depend on this event.
                If changed Then
                    Me.RaisePropertyChanged(NameOf(MultiDiscountType))
                    Me.RaisePropertyChanged(NameOf(MultiDiscountType) & "_Formatted")
                End If

                Me.ItemModel.MarkAsModified()                                                  'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                        'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                              'property changes also change this VM
                Me.PropertyModified(Of String)(NameOf(Me.MultiDiscountType), previousValue, True)    ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then Return CType("(MultiDiscountType Value)", String)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.MultiDiscountType
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of String)(NameOf(Me.MultiDiscountType))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.MultiDiscountType), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.MultiDiscountType))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.MultiDiscountType) & "_ToolTip", "Enter Multi Discount Type")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " MultiDiscountValue "

    ' Copy code between here to region end

    Public Overrides Property MultiDiscountValue As Single
        Set(ByVal value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As Single = Me.ItemModel.MultiDiscountValue
                ' This is a Single, unlike MultiDiscount's Decimal. Whether a new value counts as
                ' changed depends on ChangePropertyValue's comparison for Single.
                Dim changed As Boolean = Me.ChangePropertyValue(Of Single)(Me.ItemModel.MultiDiscountValue, value, NameOf(Me.MultiDiscountValue))

                If changed Then
                    Me.RaisePropertyChanged(NameOf(MultiDiscountValue))
                    Me.RaisePropertyChanged(NameOf(MultiDiscountValue) & "_Formatted")
                End If

                Me.ItemModel.MarkAsModified()                                                       'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                             'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                                  'property changes also change this VM
                Me.PropertyModified(Of Single)(NameOf(Me.MultiDiscountValue), previousValue, True)        ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The placeholder value 1 is converted from text to Single.
            If Bootstrapper.IsDesignMode Then Return CType("1", Single)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.MultiDiscountValue
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of Single)(NameOf(Me.MultiDiscountValue))
            ' Nothing becomes 0 for Single.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.MultiDiscountValue), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.MultiDiscountValue))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.MultiDiscountValue) & "_ToolTip", "Enter Multi Discount Value")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    #Region " Narrative "

    ' Copy code between here to region end

    Public Overrides Property Narrative As String
        Set(ByVal value As String)
            If Me.ItemModel IsNot Nothing Then
                Dim previousValue As String = Me.ItemModel.Narrative
                ' Narrative has no derived display properties, so only its own binding is
                ' refreshed on change.
                Dim changed As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.Narrative, value, NameOf(Me.Narrative))

                If changed Then Me.RaisePropertyChanged(NameOf(Narrative))

                Me.ItemModel.MarkAsModified()                                               'Item model must be marked, regardless of property has actually changed.
                If Me.Attached Then Me.ParentCollection.Modified = True                     'If Attached then the parent collection needs to know if this VM has modifications
                Me.Modified = True                                                           'property changes also change this VM
                Me.PropertyModified(Of String)(NameOf(Me.Narrative), previousValue, True)         ' This notifies anything interested in this view model that a property has changed 
            End If
        End Set
        Get
            ' The design-mode text is shown in place of the stored narrative only in the designer.
            If Bootstrapper.IsDesignMode Then Return CType("(Narrative Value)", String)
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Narrative
            If Me.LKHireViewModel IsNot Nothing Then Return Me.LKHireViewModel.GetValue(Of String)(NameOf(Me.Narrative))
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc(NameOf(Me.Narrative), LabelDsc) = True Then Return LabelDsc

            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim user_tip As String = Me.UserDefinedToolTip(NameOf(Me.Narrative))

            If user_tip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(Me.Narrative) & "_ToolTip", "Enter Narrative")
            Else
                Return user_tip
            End If
        End Get
    End Property

    #End Region

    '##############################################################################
    '#####                             HireViewModel                          #####
    '#####                         Property Overrides                         #####
    '##############################################################################

    'PUT ALL PLUGINS HERE - DO NOT PUT PLUGINS INTO THE GENERATED PART CLASSES

End Class
