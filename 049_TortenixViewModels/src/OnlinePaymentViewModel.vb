Imports Tortenix.Core.ViewModels
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Partial Public Class OnlinePaymentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "CONSTRUCTOR"
#End Region

#Region "PARENT LIST"
    ''' <summary>
    ''' This is the collection that owns this item. Field setters mark it modified whenever the item
    ''' is Attached.
    ''' </summary>
    Private m_ParentCollection As OnlinePaymentViewModelCollection
    Public Property ParentCollection As OnlinePaymentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As OnlinePaymentViewModelCollection)
            ' The change event and the ParentListCollection update happen only when
            ' ChangePropertyValue returns True, so re-assigning the same collection does nothing
            ' further.
            If ChangePropertyValue(Of OnlinePaymentViewModelCollection)(m_ParentCollection, value) Then
                RaisePropertyChanged("ParentCollection")
                ' This keeps the base class's list reference in step with ParentCollection. Field
                ' setters later flag this same collection through ParentCollection.Modified.
                ParentListCollection = value
            End If
        End Set
    End Property
#End Region

#Region "MODEL"
    Public Property ItemModel As Tortenix.Models.OnlinePaymentModel
        Get
            ' This gives typed access to the model kept by the base class. ItemModel and
            ' ItemModelBase always refer to the same stored object.
            Return ItemModelBase
        End Get
        Set(value As Tortenix.Models.OnlinePaymentModel)
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "PROPERTIES"
    '' Model Property: OnlinePayment
    <VSEditor("tblOnlinePayment", "OnlinePayment")>
    Public Property OnlinePayment As Guid
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                ' This is a design-time placeholder, so designers can show the field without a
                ' model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OnlinePayment
            Else
                ' With no model, the Guid default is returned rather than raising an error.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            'DF02 Store original value
            Dim OldOnlinePaymentValue = ItemModel.OnlinePayment
            'DF03 Update Model Value and update the Property changed status
            If ChangePropertyValue(Of Guid)(ItemModel.OnlinePayment, value, "OnlinePayment") Then
                ' The change event is raised only when ChangePropertyValue returns True. The
                ' modified flags below do not depend on it.
                RaisePropertyChanged("OnlinePayment")
            End If
            'DF04 Set the Model as modified
            ItemModel.MarkAsModified()
            ' The parent list is flagged only while the item is Attached, and a detached item
            ' marks only itself. This step and the next run even when ChangePropertyValue returned
            ' False, so assigning an unchanged value still marks the record and its list modified.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            'DF05 Update Unique and Identity
            'DF06 Process any style changes
            'DF07 Update any other fields that may change as a result
            'DF08 Update/raise any change events
            'DF09 Handle any referential integrity checks and update linked collection
            'DF10 Apply any Custom Rules
            'DF11 Raise property modifed event
            PropertyModified("OnlinePayment", OldOnlinePaymentValue)
        End Set
    End Property

    Public ReadOnly Property OnlinePayment_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise GetTextString
            ' looks up text by key, with the second argument as the fallback.
            If Not UserGetLabelDsc("OnlinePayment", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("OnlinePayment", "Online Payment")       '"Online Payment"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property OnlinePayment_Visible As Boolean
        Get
            ' UserHide and UserShow override every other rule. None falls through to the ViewMode
            ' rules, and any other result hides the field.
            Select Case UserCodeCheckVisibility("OnlinePayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    ' For this key both branches return True, so with no user rule the field is
                    ' always shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OnlinePayment_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("OnlinePayment")
            ' An empty user tooltip, and also a Nothing one under Visual Basic comparison, falls
            ' back to the default text.
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter OnlinePayment"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: CardScheduleLine
    <VSEditor("tblOnlinePayment", "CardScheduleLine")>
    Public Property CardScheduleLine As Nullable(Of Guid)
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A missing schedule line comes back as Nothing, so callers must test HasValue
                ' before using the value.
                If ItemModel.CardScheduleLine.HasValue Then
                    Return ItemModel.CardScheduleLine
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            'DF02 Store original value
            Dim OldCardScheduleLineValue = ItemModel.CardScheduleLine
            'DF03 Update Model Value and update the Property changed status
            If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.CardScheduleLine, value, "CardScheduleLine") Then
                ' The change event is raised only on a real change, while the modified flags below
                ' are set regardless.
                RaisePropertyChanged("CardScheduleLine")
            End If
            'DF04 Set the Model as modified
            ItemModel.MarkAsModified()
            ' The parent is flagged only while Attached. This runs whether or not the value
            ' actually changed.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            'DF05 Update Unique and Identity
            'DF06 Process any style changes
            'DF07 Update any other fields that may change as a result
            'DF08 Update/raise any change events
            'DF09 Handle any referential integrity checks and update linked collection
            'DF10 Apply any Custom Rules
            'DF11 Raise property modifed event
            PropertyModified("CardScheduleLine", OldCardScheduleLineValue)
        End Set
    End Property

    Public ReadOnly Property CardScheduleLine_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("CardScheduleLine", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("CardScheduleLine", "Card Schedule Line")       '"Card Schedule Line"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public Property CardScheduleLine_IsChecked As Boolean
        Get
            ' The box is checked exactly when a schedule line is set.
            Return CardScheduleLine.HasValue
        End Get
        Set(value As Boolean)
            ' This is read before the assignment below, so PropertyModified receives the state
            ' from before the toggle.
            Dim PreviousState As Boolean = CardScheduleLine.HasValue
            If value = True Then
                Dim NewCardScheduleLine As Nullable(Of Guid) = CardScheduleLine
                CardScheduleLine = NewCardScheduleLine
            Else
                'Transition from True to False

                CardScheduleLine = Nothing
            End If
            RaisePropertyChanged("CardScheduleLine_IsChecked")
            ' In View mode, visibility depends on whether a schedule line is set, so the _Visible
            ' binding is refreshed after each toggle.
            RaisePropertyChanged("CardScheduleLine_Visible")
            ' This is reported under the _IsChecked name, in addition to the PropertyModified call
            ' that the CardScheduleLine setter already made for the value itself.
            PropertyModified(Of Boolean)("CardScheduleLine_IsChecked", PreviousState)
        End Set
    End Property

    Public ReadOnly Property CardScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    ' In View mode the field is hidden when no schedule line is set. In any other
                    ' mode it is always shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If CardScheduleLine Is Nothing Then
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

    Public ReadOnly Property CardScheduleLine_ToolTip As String
        Get
            ' The default text below is used only when no user tooltip is defined.
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("CardScheduleLine")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter CardScheduleLine"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: InvoiceTransID
    <VSEditor("tblOnlinePayment", "InvoiceTransID")>
    Public Property InvoiceTransID As Nullable(Of Guid)
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A missing invoice link comes back as Nothing, so callers must test HasValue.
                If ItemModel.InvoiceTransID.HasValue Then
                    Return ItemModel.InvoiceTransID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            'DF02 Store original value
            Dim OldInvoiceTransIDValue = ItemModel.InvoiceTransID
            'DF03 Update Model Value and update the Property changed status
            If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
            End If
            'DF04 Set the Model as modified
            ItemModel.MarkAsModified()
            ' The parent is flagged only while Attached. This runs whether or not the value
            ' actually changed.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            'DF05 Update Unique and Identity
            'DF06 Process any style changes
            'DF07 Update any other fields that may change as a result
            'DF08 Update/raise any change events
            'DF09 Handle any referential integrity checks and update linked collection
            'DF10 Apply any Custom Rules
            'DF11 Raise property modifed event
            PropertyModified("InvoiceTransID", OldInvoiceTransIDValue)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")       '"Invoice Trans ID"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            ' The box is checked exactly when an invoice link is set.
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' This is captured before the assignment so PropertyModified reports the earlier check
            ' state.
            Dim PreviousState As Boolean = InvoiceTransID.HasValue
            If value = True Then
                Dim NewInvoiceTransID As Nullable(Of Guid) = InvoiceTransID
                InvoiceTransID = NewInvoiceTransID
            Else
                'Transition from True to False

                InvoiceTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' In View mode, visibility depends on whether an invoice link is set, so _Visible must
            ' be refreshed along with the check state.
            RaisePropertyChanged("InvoiceTransID_Visible")
            ' This reports the toggle separately from the InvoiceTransID change that the setter
            ' already reported.
            PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", PreviousState)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    ' In View mode the field is hidden when no invoice link is set. In any other
                    ' mode it is always shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If InvoiceTransID Is Nothing Then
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

    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("InvoiceTransID")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter InvoiceTransID"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: Debtor
    <VSEditor("tblOnlinePayment", "Debtor")>
    Public Property Debtor As Guid
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            'DF02 Store original value
            Dim OldDebtorValue = ItemModel.Debtor
            'DF03 Update Model Value and update the Property changed status
            If ChangePropertyValue(Of Guid)(ItemModel.Debtor, value, "Debtor") Then
                ' The change event is raised only on a real change, while the modified flags below
                ' are set regardless.
                RaisePropertyChanged("Debtor")
            End If
            'DF04 Set the Model as modified
            ItemModel.MarkAsModified()
            ' The parent is flagged only while Attached. Re-assigning the same debtor still marks
            ' the record modified.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            'DF05 Update Unique and Identity
            'DF06 Process any style changes
            'DF07 Update any other fields that may change as a result
            'DF08 Update/raise any change events
            'DF09 Handle any referential integrity checks and update linked collection
            'DF10 Apply any Custom Rules
            'DF11 Raise property modifed event
            PropertyModified("Debtor", OldDebtorValue)
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("Debtor", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")       '"Debtor"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    ' Both branches return True, so the debtor shows in every mode unless a user
                    ' rule hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("Debtor")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter Debtor"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: TransDate
    Public ReadOnly Property TransDate_Formatted As String
        '' Format DateTime property value 
        Get
            Dim UserDefinedFormat As String = ""
            ' A user-supplied format wins whenever UserGetFormattedValue returns True. The default
            ' pattern applies only when it returns False.
            If Not UserGetFormattedValue("TransDate", UserDefinedFormat) Then
                ' The pattern gives a two-digit day, the culture's abbreviated month name and a
                ' two-digit year. The month name comes from CurrentUICulture, so it changes with
                ' the display language.
                UserDefinedFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
            End If
            Return UserDefinedFormat
        End Get
    End Property

    <VSEditor("tblOnlinePayment", "TransDate")>
    Public Property TransDate As DateTime
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                ' This design-time string is converted to a DateTime by Visual Basic, so the
                ' designer shows a date without a model.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransDate
            Else
                ' With no model, the DateTime default is returned, and TransDate_Visible treats
                ' that default as empty in View mode.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            'DF02 Store original value
            Dim OldTransDateValue = ItemModel.TransDate
            'DF03 Update Model Value and update the Property changed status
            If ChangePropertyValue(Of DateTime)(ItemModel.TransDate, value, "TransDate") Then
                ' The change event is raised only on a real change, while the modified flags below
                ' are set regardless.
                RaisePropertyChanged("TransDate")
                ' TransDate_Formatted is derived from TransDate, so its binding is refreshed in
                ' the same step. If this is removed, the shown text stays at the old date.
                RaisePropertyChanged("TransDate_Formatted")
            End If
            'DF04 Set the Model as modified
            ItemModel.MarkAsModified()
            ' The parent is flagged only while Attached. Re-assigning the same date still marks
            ' the record modified.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            'DF05 Update Unique and Identity
            'DF06 Process any style changes
            'DF07 Update any other fields that may change as a result
            'DF08 Update/raise any change events
            'DF09 Handle any referential integrity checks and update linked collection
            'DF10 Apply any Custom Rules
            'DF11 Raise property modifed event
            PropertyModified("TransDate", OldTransDateValue)
        End Set
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("TransDate", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("TransDate", "Trans Date")       '"Trans Date"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For a DateTime, Nothing means the type's default value, so in View
                            ' mode only a date left at that default hides the field. Any real date
                            ' keeps it visible.
                            If TransDate = Nothing Then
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

    Public ReadOnly Property TransDate_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("TransDate")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter TransDate"
            End If
            Return UserDefinedToolTip
        End Get
    End Property
    '' Model Property: TransValue
    Public ReadOnly Property TransValue_Formatted As String
        '' Format Currency property value 
        Get
            Dim UserDefinedFormat As String = ""
            ' A user-supplied format wins whenever UserGetFormattedValue returns True. The
            ' currency default applies only when it returns False.
            If Not UserGetFormattedValue("TransValue", UserDefinedFormat) Then
                ' The "c" format is given no culture here, so it follows the thread's
                ' CurrentCulture, while TransDate_Formatted uses CurrentUICulture. For example,
                ' under en-GB, 1234.5 shows as "£1,234.50", and the symbol and separators change
                ' with the culture.
                UserDefinedFormat = String.Format("{0:c}", TransValue)
            End If
            Return UserDefinedFormat
        End Get
    End Property

    <VSEditor("tblOnlinePayment", "TransValue")>
    Public Property TransValue As Decimal
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                ' This design-time amount is nonzero, so the field stays visible in the designer
                ' even in View mode.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TransValue
            Else
                ' With no model, this returns 0, which TransValue_Visible treats as empty in View
                ' mode.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            'DF02 Store original value
            Dim OldTransValueValue = ItemModel.TransValue
            'DF03 Update Model Value and update the Property changed status
            If ChangePropertyValue(Of Decimal)(ItemModel.TransValue, value, "TransValue") Then
                RaisePropertyChanged("TransValue")
                ' TransValue_Formatted is derived from TransValue, so its binding must be
                ' refreshed together with it.
                RaisePropertyChanged("TransValue_Formatted")
            End If
            'DF04 Set the Model as modified
            ItemModel.MarkAsModified()
            ' The parent is flagged only while Attached. Re-assigning the same amount still marks
            ' the record modified.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            'DF05 Update Unique and Identity
            'DF06 Process any style changes
            'DF07 Update any other fields that may change as a result
            'DF08 Update/raise any change events
            'DF09 Handle any referential integrity checks and update linked collection
            'DF10 Apply any Custom Rules
            'DF11 Raise property modifed event
            PropertyModified("TransValue", OldTransValueValue)
        End Set
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("TransValue", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("TransValue", "Trans Value")       '"Trans Value"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A Decimal compared with Nothing is compared with 0, so in View mode
                            ' a zero amount hides the field. For example, 0 hides it while 0.01
                            ' still shows.
                            If TransValue = Nothing Then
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

    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("TransValue")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter TransValue"
            End If
            Return UserDefinedToolTip
        End Get
    End Property
    '' Model Property: AuthorisationCode
    <VSEditor("tblOnlinePayment", "AuthorisationCode", MaxLength:=50)>
    Public Property AuthorisationCode As String
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return "(AuthorisationCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuthorisationCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An assigned Nothing is ignored. The stored code keeps its value, the record is not
            ' marked modified and no events are raised. An empty string, by contrast, goes through
            ' the full path.
            If value IsNot Nothing Then
                'DF02 Store original value
                Dim OldAuthorisationCodeValue = ItemModel.AuthorisationCode
                'DF03 Update Model Value and update the Property changed status
                If ChangePropertyValue(Of String)(ItemModel.AuthorisationCode, value, "AuthorisationCode") Then
                    RaisePropertyChanged("AuthorisationCode")
                End If
                'DF04 Set the Model as modified
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'DF05 Update Unique and Identity
                'DF06 Process any style changes
                'DF07 Update any other fields that may change as a result
                'DF08 Update/raise any change events
                'DF09 Handle any referential integrity checks and update linked collection
                'DF10 Apply any Custom Rules
                'DF11 Raise property modifed event
                PropertyModified("AuthorisationCode", OldAuthorisationCodeValue)
            End If
        End Set
    End Property

    Public ReadOnly Property AuthorisationCode_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("AuthorisationCode", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")       '"Authorisation Code"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic a Nothing string compares equal to "", so both a
                            ' missing code and an empty code hide the field in View mode.
                            If AuthorisationCode = "" Then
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

    Public ReadOnly Property AuthorisationCode_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("AuthorisationCode")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter AuthorisationCode"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: SecurityKey
    <VSEditor("tblOnlinePayment", "SecurityKey", MaxLength:=50)>
    Public Property SecurityKey As String
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return "(SecurityKey Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SecurityKey
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped without touching the model or any modified flag. Only a non-null
            ' key, including "", is stored.
            If value IsNot Nothing Then
                'DF02 Store original value
                Dim OldSecurityKeyValue = ItemModel.SecurityKey
                'DF03 Update Model Value and update the Property changed status
                If ChangePropertyValue(Of String)(ItemModel.SecurityKey, value, "SecurityKey") Then
                    RaisePropertyChanged("SecurityKey")
                End If
                'DF04 Set the Model as modified
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'DF05 Update Unique and Identity
                'DF06 Process any style changes
                'DF07 Update any other fields that may change as a result
                'DF08 Update/raise any change events
                'DF09 Handle any referential integrity checks and update linked collection
                'DF10 Apply any Custom Rules
                'DF11 Raise property modifed event
                PropertyModified("SecurityKey", OldSecurityKeyValue)
            End If
        End Set
    End Property

    Public ReadOnly Property SecurityKey_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("SecurityKey", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")       '"Security Key"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both a Nothing key and an empty key count as empty here, because
                            ' Visual Basic string comparison treats Nothing as "".
                            If SecurityKey = "" Then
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

    Public ReadOnly Property SecurityKey_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("SecurityKey")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter SecurityKey"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: PaymentTransactionRef
    <VSEditor("tblOnlinePayment", "PaymentTransactionRef", MaxLength:=100)>
    Public Property PaymentTransactionRef As String
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return "(PaymentTransactionRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentTransactionRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing leaves the reference, the modified flags and all events untouched.
            If value IsNot Nothing Then
                'DF02 Store original value
                Dim OldPaymentTransactionRefValue = ItemModel.PaymentTransactionRef
                'DF03 Update Model Value and update the Property changed status
                If ChangePropertyValue(Of String)(ItemModel.PaymentTransactionRef, value, "PaymentTransactionRef") Then
                    RaisePropertyChanged("PaymentTransactionRef")
                End If
                'DF04 Set the Model as modified
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'DF05 Update Unique and Identity
                'DF06 Process any style changes
                'DF07 Update any other fields that may change as a result
                'DF08 Update/raise any change events
                'DF09 Handle any referential integrity checks and update linked collection
                'DF10 Apply any Custom Rules
                'DF11 Raise property modifed event
                PropertyModified("PaymentTransactionRef", OldPaymentTransactionRefValue)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentTransactionRef_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("PaymentTransactionRef", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("PaymentTransactionRef", "Payment Transaction Ref")       '"Payment Transaction Ref"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property PaymentTransactionRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentTransactionRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both a Nothing reference and an empty one hide the field in View
                            ' mode.
                            If PaymentTransactionRef = "" Then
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

    Public ReadOnly Property PaymentTransactionRef_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("PaymentTransactionRef")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter PaymentTransactionRef"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: Status
    <VSEditor("tblOnlinePayment", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing leaves the status, the modified flags and all events untouched.
            If value IsNot Nothing Then
                'DF02 Store original value
                Dim OldStatusValue = ItemModel.Status
                'DF03 Update Model Value and update the Property changed status
                If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                End If
                'DF04 Set the Model as modified
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'DF05 Update Unique and Identity
                'DF06 Process any style changes
                'DF07 Update any other fields that may change as a result
                'DF08 Update/raise any change events
                'DF09 Handle any referential integrity checks and update linked collection
                'DF10 Apply any Custom Rules
                'DF11 Raise property modifed event
                PropertyModified("Status", OldStatusValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("Status", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("Status", "Status")       '"Status"
            End If
            Return UserDefinedLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.None
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both a Nothing status and an empty one hide the field in View mode.
                            If Status = "" Then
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

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("Status")
            If UserDefinedToolTip = "" Then
                UserDefinedToolTip = "Enter Status"
            End If
            Return UserDefinedToolTip
        End Get
    End Property

    '' Model Property: Provider
    <VSEditor("tblOnlinePayment", "Provider", MaxLength:=50)>
    Public Property Provider As String
        Get
            ''DF01
            If Bootstrapper.isDesignMode Then
                Return "(Provider Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Provider
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing leaves the provider, the modified flags and all events untouched.
            If value IsNot Nothing Then
                'DF02 Store original value
                Dim OldProviderValue = ItemModel.Provider
                'DF03 Update Model Value and update the Property changed status
                If ChangePropertyValue(Of String)(ItemModel.Provider, value, "Provider") Then
                    RaisePropertyChanged("Provider")
                End If
                'DF04 Set the Model as modified
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                'DF05 Update Unique and Identity
                'DF06 Process any style changes
                'DF07 Update any other fields that may change as a result
                'DF08 Update/raise any change events
                'DF09 Handle any referential integrity checks and update linked collection
                'DF10 Apply any Custom Rules
                'DF11 Raise property modifed event
                PropertyModified("Provider", OldProviderValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Provider_Label As String
        Get
            Dim UserDefinedLabel As String = ""
            If Not UserGetLabelDsc("Provider", UserDefinedLabel) Then
                UserDefinedLabel = EnsembleViewModel.GetTextString("Provider", "Provider")       '"Provider"
            End If
            Return UserDefinedLabel
        End Get
    End Property

#End Region

#Region "LINKS"
    Private m_CardScheduleLine_CardScheduleLineLK As LKCardScheduleLineViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
#End Region


End Class
'********************************************************************************************************
'* End of OnlinePayment ViewModel
'********************************************************************************************************
