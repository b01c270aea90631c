' Exposes a refund record to a data-bound view. It adds authorisation and creator fields to the
' contact ledger view model and overrides the shared ledger fields with refund versions. Every
' data property reads in a fixed order: a fixed design-time value, then the wrapped DLRefundModel,
' then the LKDLRefundViewModel lookup row by column name, and finally Nothing. Setters write only
' into the wrapped model, raise notifications for the property and its dependent display members,
' flag the model, parent collection and this view model as modified, and report the old value
' through PropertyModified. Companion _Label, _ToolTip and _Visible members let user customisation
' override the defaults before language strings or view-mode rules apply.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLRefundViewModel
    Inherits ContactLedgerViewModel

#Region "Model"
    ''' <summary>
    ''' Typed view of the shared ItemModelBase slot. Reads and writes go through the base member, so
    ''' every setter below changes the same DLRefundModel instance the base class holds. When it is
    ''' Nothing, getters fall back to the lookup row and setters do nothing.
    ''' </summary>
    Public Property ItemModel As DLRefundModel
        Get
            Return ItemModelBase
        End Get
        Set(value As DLRefundModel)
            ItemModelBase = value
        End Set
    End Property

#End Region


#Region "AuthorisedBy"

    ''' <summary>
    ''' The VSEditor attribute pairs this property with the tblDLRefund table and its AuthorisedBy
    ''' column.
    ''' </summary>
    <VSEditor("tblDLRefund", "AuthorisedBy")>
    Public Property AuthorisedBy As Guid?
        Get

            ' Design mode wins even when a model is loaded. The lookup row is consulted only when
            ' no ItemModel is attached.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' An empty nullable stays empty, and a set value is passed through unchanged.
                If ItemModel.AuthorisedBy.HasValue Then Return ItemModel.AuthorisedBy Else Return Nothing
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                ' Reads the AuthorisedBy column of the lookup row as a nullable Guid, so a
                ' lookup-only view model can still display the authoriser.
                Return LKDLRefundViewModel.GetValue(Of Guid?)("AuthorisedBy")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            ' Without a wrapped model there is nowhere to store the value. The assignment is
            ' dropped silently, with no notifications and no modified flags.
            If ItemModel Is Nothing Then Return

            ' Captured before ChangePropertyValue runs, so PropertyModified at the end receives
            ' the value as it stood before this assignment.
            Dim oldValue As Guid? = ItemModel.AuthorisedBy

            ' Dependent notifications fire only when ChangePropertyValue reports a change.
            ' AuthorisedBy_Visible is included because its Browse-mode result depends on whether
            ' AuthorisedBy has a value.
            If ChangePropertyValue(ItemModel.AuthorisedBy, value, "AuthorisedBy") Then
                RaisePropertyChanged("AuthorisedBy")
                RaisePropertyChanged("AuthorisedBy_Visible")
                RaisePropertyChanged("AuthorisedBy_AuthorisedByLK")

            End If


            ' The modified flags below are set on every assignment, even one that repeats the
            ' current value. Writing the same value still marks the record, its parent collection
            ' and this view model as dirty.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only when Attached is true, so a detached view model can
            ' be edited without a collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True




            ' Reported last, after the model holds the new value and the flags are set. A handler
            ' therefore sees the updated record alongside the old value.
            PropertyModified("AuthorisedBy", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedBy_Label As String
        Get
            Dim tmpLabel As String = ""
            ' A user-defined label from UserGetLabelDsc takes priority. Only when it reports none
            ' is the language string keyed by the field name used, with the English text as its
            ' fallback.
            If Not UserGetLabelDsc("AuthorisedBy", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")

            Return tmpLabel

        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of the nullable field: it is checked whenever AuthorisedBy has any value.
    ''' </summary>
    Public Property AuthorisedBy_IsChecked As Boolean
        Get
            Return AuthorisedBy.HasValue
        End Get
        Set(value As Boolean)

            ' Recorded before any change, so PropertyModified can report the previous checked
            ' state.
            Dim oldValue As Boolean = (AuthorisedBy.HasValue)

            Dim tmpValue As Guid? = AuthorisedBy

            ' Unchecking clears the authoriser through the AuthorisedBy setter, so all of that
            ' setter's notifications and modified flags apply.
            If value = False Then

                tmpValue = Nothing

                Me.AuthorisedBy = tmpValue

            Else

                ' Checking needs a user to pick. With an empty AvailableUserLK list, a message
                ' asks for a User to be defined and the field keeps its current value.
                If AvailableUserLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.AuthorisedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
                Else

                    ' Checking assigns the first available user through AuthorisedBy_UserLK. This
                    ' runs even when an authoriser is already set, replacing it with the first
                    ' list entry.
                    AuthorisedBy_UserLK = AvailableUserLK(0)

                    RaisePropertyChanged("AuthorisedBy_UserLK")

                End If

            End If

            ' Raised in every branch, including the empty-list case where nothing changed, so
            ' bound controls re-read the derived checked and visible state.
            RaisePropertyChanged("AuthorisedBy_IsChecked")
            RaisePropertyChanged("AuthorisedBy_Visible")

            PropertyModified("AuthorisedBy_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final, and only Notspecified falls
            ' through to the view-mode rule.
            Select Case UserCodeCheckVisibility("AuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Tortenix.Xperios.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse

                            ' In Browse mode an empty authoriser is hidden rather than shown
                            ' blank. In every other view mode the field stays visible so it can be
                            ' filled in.
                            If AuthorisedBy.HasValue = False Then Return False Else Return True

                        Case Else
                            Return True


                    End Select


            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled, and the field is then hidden.
            Return False

        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ToolTip As String
        Get
            ' An empty string from UserDefinedToolTip means no custom tooltip. It triggers the
            ' language lookup keyed by the field name plus _ToolTip.
            Dim tmp As String = UserDefinedToolTip("AuthorisedBy")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("AuthorisedBy_ToolTip", "Enter Authorised By")

            Return tmp

        End Get
    End Property

#End Region

#Region "AuthorisedDate"

    Public ReadOnly Property AuthorisedDate_Formatted As String
        Get

            Dim tmpReturn As String = ""
            ' User formatting wins. Otherwise a set date uses the dd-MMM-yy pattern: two-digit
            ' day, the month abbreviation of the current UI culture and a two-digit year. An empty
            ' date yields an empty string.
            If Not UserGetFormattedValue("AuthorisedDate", tmpReturn) Then
                If Me.AuthorisedDate.HasValue Then tmpReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuthorisedDate)
            End If

            Return tmpReturn


        End Get
    End Property

    <VSEditor("tblDLRefund", "AuthorisedDate")>
    Public Property AuthorisedDate As Date?
        Get

            If IsDesignMode Then
                ' The string literal is converted to Date? on return, so the designer shows a
                ' fixed date without any model.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AuthorisedDate.HasValue Then Return ItemModel.AuthorisedDate Else Return Nothing
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                ' Lookup rows supply the AuthorisedDate column as a nullable Date.
                Return LKDLRefundViewModel.GetValue(Of Date?)("AuthorisedDate")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Date? = ItemModel.AuthorisedDate

            ' AuthorisedDate_Formatted is refreshed because its text is derived from the raw
            ' value. The visibility flag is refreshed because Browse mode hides an empty date.
            If ChangePropertyValue(ItemModel.AuthorisedDate, value, "AuthorisedDate") Then
                RaisePropertyChanged("AuthorisedDate")
                RaisePropertyChanged("AuthorisedDate_Formatted")
                RaisePropertyChanged("AuthorisedDate_Visible")
            End If


            ' As with AuthorisedBy, the record is flagged dirty even when ChangePropertyValue
            ' found no change.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True




            PropertyModified("AuthorisedDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedDate_Label As String
        Get
            Dim tmpLabel As String = ""
            ' Same label lookup as AuthorisedBy, keyed by AuthorisedDate.
            If Not UserGetLabelDsc("AuthorisedDate", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")

            Return tmpLabel

        End Get
    End Property

    ''' <summary>
    ''' Checked when a date is present. The setter turns the checkbox into either a cleared date or
    ''' today's date.
    ''' </summary>
    Public Property AuthorisedDate_IsChecked As Boolean
        Get
            Return AuthorisedDate.HasValue
        End Get
        Set(value As Boolean)


            Dim oldValue As Boolean = (AuthorisedDate.HasValue)


            ' This initial read is overwritten in both branches below; only the HasValue snapshot
            ' above is used later.
            Dim tmpValue As Date? = AuthorisedDate


            If value = False Then
                tmpValue = Nothing
            Else
                ' Date.Now.Date drops the time of day, so checking the box at any hour stores
                ' today at midnight. An existing date is also replaced by today.
                tmpValue = Date.Now.Date
            End If


            ' Assigned through the property so the AuthorisedDate setter raises its own
            ' notifications and flags before the checkbox notifications below.
            Me.AuthorisedDate = tmpValue

            RaisePropertyChanged("AuthorisedDate_IsChecked")
            RaisePropertyChanged("AuthorisedDate_Visible")


            PropertyModified("AuthorisedDate_IsChecked", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            ' Same user-code-then-view-mode rule as AuthorisedBy_Visible, applied to the date.
            Select Case UserCodeCheckVisibility("AuthorisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Tortenix.Xperios.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse

                            ' In Browse mode the field shows only when a date exists.
                            If AuthorisedDate.HasValue = False Then Return False Else Return True

                        Case Else
                            Return True


                    End Select


            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property AuthorisedDate_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("AuthorisedDate")

            ' Falls back to the AuthorisedDate_ToolTip language key only when no user tooltip is
            ' defined.
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("AuthorisedDate_ToolTip", "Enter Authorised Date")

            Return tmp

        End Get
    End Property

#End Region

#Region "CreatedBy"

    <VSEditor("tblDLRefund", "CreatedBy")>
    Public Property CreatedBy As System.Guid
        Get

            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' CreatedBy is a plain Guid, so unlike AuthorisedBy there is no empty state to
                ' pass through.
                Return ItemModel.CreatedBy
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Guid)("CreatedBy")
            Else
                ' For a Guid, Nothing converts to the type's default value rather than a null
                ' reference.
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid = ItemModel.CreatedBy

            ' Only the value and its lookup companion are refreshed. CreatedBy_Visible does not
            ' depend on the value, so it is not raised.
            If ChangePropertyValue(ItemModel.CreatedBy, value, "CreatedBy") Then
                RaisePropertyChanged("CreatedBy")
                RaisePropertyChanged("CreatedBy_CreatedByLK")

            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            ' As in every setter here, the old value is reported after the dirty flags are set.
            PropertyModified("CreatedBy", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("CreatedBy", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")

            Return tmpLabel

        End Get
    End Property


    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' With only Case Else under Notspecified, CreatedBy is visible in every view
                    ' mode, Browse included, unless user code hides it.
                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select


            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property CreatedBy_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("CreatedBy")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("CreatedBy_ToolTip", "Enter Created By")

            Return tmp

        End Get
    End Property

#End Region

#Region "Debtor"

    ''' <summary>
    ''' Overrides the ledger-level Debtor, so reads and writes go to the refund model and its lookup
    ''' row.
    ''' </summary>
    Public Overrides Property Debtor As System.Guid
        Get

            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Guid)("Debtor")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid = ItemModel.Debtor

            ' The Debtor_DebtorLK notification lets a bound lookup display follow the new debtor
            ' Guid.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_DebtorLK")

            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("Debtor", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("Debtor", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")

            Return tmpLabel

        End Get
    End Property


    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Notspecified always means visible here, in any view mode.
                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select


            End Select

            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Debtor")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")

            Return tmp

        End Get
    End Property

#End Region

#Region "InvoiceTransID"

    ''' <summary>
    ''' Overridden in the same way as Debtor and backed by the refund model's InvoiceTransID.
    ''' </summary>
    Public Overrides Property InvoiceTransID As System.Guid
        Get

            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceTransID
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Guid)("InvoiceTransID")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid = ItemModel.InvoiceTransID

            ' Only the value itself is notified; no dependent members are refreshed.
            If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("InvoiceTransID", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")

            Return tmpLabel

        End Get
    End Property


    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' As for Debtor, every view mode shows the field when user code gives no rule.
                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select


            End Select

            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("InvoiceTransID")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")

            Return tmp

        End Get
    End Property

#End Region

#Region "Narrative"

    Public Overrides Property Narrative As String
        Get

            ' Design mode returns fixed literal text so text bindings have something to render.
            If IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of String)("Narrative")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)

            ' A Nothing assignment is ignored before the model check, so Narrative cannot be set
            ' to Nothing here. An empty string is accepted and stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.Narrative

            If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
                RaisePropertyChanged("Narrative")
            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("Narrative", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("Narrative", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("Narrative", "Narrative")

            Return tmpLabel

        End Get
    End Property




    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Narrative")

            ' Same tooltip fallback rule, keyed by Narrative_ToolTip.
            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")

            Return tmp

        End Get
    End Property

#End Region

#Region "Status"

    Public Overrides Property Status As String
        Get

            If IsDesignMode Then
                ' Design mode always reports the status code A.
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)

            ' As with Narrative, Nothing is rejected first, leaving the current status unchanged
            ' and no flags set.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim oldValue As String = ItemModel.Status

            ' Status_Formatted is raised so any display text derived from the status code follows
            ' the change.
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
                RaisePropertyChanged("Status_Formatted")

            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("Status", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("Status", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("Status", "Status")

            Return tmpLabel

        End Get
    End Property


    ''' <summary>
    ''' Each Status_*_Visible member controls one status option through its own user-code key, such
    ''' as Status_Authorised. Without a user-code rule the option is shown regardless of view mode
    ''' or current status.
    ''' </summary>
    Public ReadOnly Property Status_Authorised_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Authorised")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True


            End Select

            ' Reached only for a visibility value the Select does not handle.
            Return False

        End Get
    End Property

    Public ReadOnly Property Status_Creating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Creating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True


            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Status_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True


            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True


            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Status_Rejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Rejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True


            End Select

            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Status")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")

            Return tmp

        End Get
    End Property

#End Region

#Region "TransDate"

    Public Overrides Property TransDate As Date
        Get

            If IsDesignMode Then
                ' The string literal becomes a Date on return. TransDate is not nullable, so
                ' design mode has no empty case.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Date)("TransDate")
            Else
                ' Because Date is a value type, Nothing here becomes the type's default Date.
                Return Nothing
            End If

        End Get
        Set(value As Date)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Date = ItemModel.TransDate

            ' TransDate_Formatted is refreshed because its text is derived from the date.
            If ChangePropertyValue(ItemModel.TransDate, value, "TransDate") Then
                RaisePropertyChanged("TransDate")
                RaisePropertyChanged("TransDate_Formatted")

            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("TransDate", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransDate_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("TransDate", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")

            Return tmpLabel

        End Get
    End Property




    Public Overrides ReadOnly Property TransDate_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("TransDate")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("TransDate_ToolTip", "Enter Trans Date")

            Return tmp

        End Get
    End Property

#End Region

#Region "TransID"

    Public Overrides Property TransID As System.Guid
        Get

            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransID
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                ' The lookup row holds the transaction identifier under the ID column, not
                ' TransID, so this getter reads that column name.
                Return LKDLRefundViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Guid = ItemModel.TransID

            If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                RaisePropertyChanged("TransID")
            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("TransID", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransID_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("TransID", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("TransID", "Trans ID")

            Return tmpLabel

        End Get
    End Property


    Public Overrides ReadOnly Property TransID_Visible As Boolean
        Get
            ' User code can hide or show TransID. Otherwise the Case Else below shows it in every
            ' view mode.
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode

                        Case Else
                            Return True


                    End Select


            End Select

            Return False

        End Get
    End Property

    Public Overrides ReadOnly Property TransID_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("TransID")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")

            Return tmp

        End Get
    End Property

#End Region

#Region "TransNo"

    Public Overrides Property TransNo As Integer
        Get

            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransNo
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Integer)("TransNo")
            Else
                ' Nothing converts to 0 for an Integer.
                Return Nothing
            End If

        End Get
        Set(value As Integer)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Integer = ItemModel.TransNo

            ' Only TransNo itself is notified; nothing else in this class is derived from it.
            If ChangePropertyValue(ItemModel.TransNo, value, "TransNo") Then
                RaisePropertyChanged("TransNo")

            End If


            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("TransNo", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property TransNo_Label As String
        Get
            Dim tmpLabel As String = ""
            If Not UserGetLabelDsc("TransNo", tmpLabel) Then tmpLabel = XperiosLanguage.GetLanguageString("TransNo", "Trans No")

            Return tmpLabel

        End Get
    End Property




    Public Overrides ReadOnly Property TransNo_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("TransNo")

            If tmp = "" Then tmp = XperiosLanguage.GetLanguageString("TransNo_ToolTip", "Enter Trans No")

            Return tmp

        End Get
    End Property

#End Region

#Region "TransValue"

    ''' <summary>
    ''' Overrides the ledger amount so it reads and writes the refund model's TransValue.
    ''' </summary>
    Public Overrides Property TransValue As System.Decimal
        Get

            If IsDesignMode Then
                ' The Integer literal 1 is widened to Decimal on return.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            ElseIf LKDLRefundViewModel IsNot Nothing Then
                Return LKDLRefundViewModel.GetValue(Of Decimal)("TransValue")
            Else
                ' Nothing converts to a Decimal zero.
                Return Nothing
            End If

        End Get
        Set(value As Decimal)

            If ItemModel Is Nothing Then Return

            Dim oldValue As Decimal = ItemModel.TransValue

            ' TransValue_Formatted is raised alongside the value because its display text is
            ' derived from the amount.
            If ChangePropertyValue(ItemModel.TransValue, value, "TransValue") Then
                RaisePropertyChanged("TransValue")
                RaisePropertyChanged("TransValue_Formatted")

            End If


            ' Dirty flags are set unconditionally, as in every setter here, before
            ' PropertyModified reports the old amount.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True


            PropertyModified("TransValue", oldValue, True)
        End Set
    End Property

#End Region

End Class
