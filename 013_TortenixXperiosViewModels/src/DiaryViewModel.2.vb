Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel


    ''' <summary>
    ''' Gets the value for the following field
    ''' CentreID
    ''' </summary>      
    Public ReadOnly Property CentreID_Visible() As Boolean
        Get
            ' A user-code Hide or Show overrides everything else. Notspecified falls back to
            ' the view-mode rule below, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In any mode other than View the field is always shown so it can be
                    ' edited. Only read-only viewing hides empty values.
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If CentreID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' CentreID
    ''' </summary>    
    Public ReadOnly Property CentreID_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("CentreID")
            ' An empty or Nothing user tooltip both fall through to the language string, since
            ' VB treats Nothing as equal to "".
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("CentreID_ToolTip", "Enter Centre ID")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "ConsultationEventBooking")>
    Public Property ConsultationEventBooking As Guid?
        Get
            ' Design mode returns a fixed placeholder so a designer surface has a value to
            ' bind to without any model loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Return Default Value while in design mode
            End If
            ' The model takes precedence. LKDiaryViewModel is only consulted when no model is
            ' loaded, and with neither present the booking reads as Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.ConsultationEventBooking Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ConsultationEventBooking
                End If
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKDiaryViewModel.GetValue(Of Guid?)("ConsultationEventBooking")
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without a model, writes are dropped silently, although the getter can still read
            ' values through LKDiaryViewModel.
            If ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.ConsultationEventBooking
            ' Notifications fire only when ChangePropertyValue reports a change. The modified
            ' flags below are set on every assignment, even one that repeats the current
            ' value.
            If ChangePropertyValue(ItemModel.ConsultationEventBooking, value, "ConsultationEventBooking") Then
                Me.RaisePropertyChanged("ConsultationEventBooking")
                'If Checked changes we need to update visibility on straight away
                Me.RaisePropertyChanged("ConsultationEventBooking_Visible")
                'and lookups
                Me.RaisePropertyChanged("ConsultationEventBooking_ConsultationEventBookingLK")
            End If
            ' This runs outside the change check, so assigning the same booking still marks
            ' the record and its collection as modified.
            ItemModel.MarkAsModified()
            ' The parent collection is only flagged while this item is attached to it. A
            ' detached item marks only itself.
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("ConsultationEventBooking", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' ConsultationEventBooking
    ''' </summary>    
    Public ReadOnly Property ConsultationEventBooking_Label() As String
        Get
            Dim sLabel As String = ""
            ' The language string, with the English text as default, is used only when user
            ' code supplies no label.
            If UserGetLabelDsc("ConsultationEventBooking", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets a Boolean value as a proxy for Nullable Model id value (ConsultationEventBooking)
    ''' </summary>    
    Public Property ConsultationEventBooking_IsChecked As Boolean
        Get
            ' The checkbox is a view of the nullable id. It reads True exactly when a booking
            ' is present.
            Return Me.ConsultationEventBooking IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is captured before any change, so PropertyModified
            ' receives the state from before the click.
            Dim sOriginalValue = Me.ConsultationEventBooking IsNot Nothing
            If value = False Then
                ' Unticking clears the id through the main setter, so the usual change
                ' notifications and modified flags apply.
                Me.ConsultationEventBooking = Nothing
            Else
                ' With no lookup entries there is nothing to select. Only a message is shown
                ' and the booking stays Nothing, so the checkbox getter still returns False.
                If AvailableConsultationEventBookingLK.Count = 0 Then
                    'can not allow the default option of Nothing
                    DisplayMessage("Select " & ConsultationEventBooking_Label, "No 'Consultation Event Bookings' found. Please close this form and define at least one 'Consultation Event Booking' in order to select this option")
                Else
                    ' Ticking the box picks the first available lookup entry. The booking is
                    ' never left at Nothing while the box reads as checked.
                    Me.ConsultationEventBooking_ConsultationEventBookingLK = AvailableConsultationEventBookingLK(0)
                    RaisePropertyChanged("ConsultationEventBooking_ConsultationEventBookingLK")
                End If
            End If
            'since user has willingly changed the state of checkbox always notify that the visibility changed even if the underlying property 'IsChecked' state remains unchanged
            RaisePropertyChanged("ConsultationEventBooking_IsChecked")
            RaisePropertyChanged("ConsultationEventBooking_Visible")

            Me.PropertyModified("ConsultationEventBooking_IsChecked", sOriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' ConsultationEventBooking
    ''' </summary>
    Public ReadOnly Property ConsultationEventBooking_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventBooking")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset booking is hidden. Any other mode shows it so it
                    ' can be filled in.
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If Me.ConsultationEventBooking Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' ConsultationEventBooking
    ''' </summary>    
    Public ReadOnly Property ConsultationEventBooking_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("ConsultationEventBooking")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("ConsultationEventBooking_ToolTip", "Enter Consultation Event Booking")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "ConsultationEventSession")>
    Public Property ConsultationEventSession As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ConsultationEventSession Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ConsultationEventSession
                End If
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKDiaryViewModel.GetValue(Of Guid?)("ConsultationEventSession")
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.ConsultationEventSession
            If ChangePropertyValue(ItemModel.ConsultationEventSession, value, "ConsultationEventSession") Then
                Me.RaisePropertyChanged("ConsultationEventSession")
                'If Checked changes we need to update visibility on straight away
                Me.RaisePropertyChanged("ConsultationEventSession_Visible")
                'and lookups
                Me.RaisePropertyChanged("ConsultationEventSession_ConsultationEventSessionLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("ConsultationEventSession", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' ConsultationEventSession
    ''' </summary>    
    Public ReadOnly Property ConsultationEventSession_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ConsultationEventSession", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets a Boolean value as a proxy for Nullable Model id value (ConsultationEventSession)
    ''' </summary>    
    Public Property ConsultationEventSession_IsChecked As Boolean
        Get
            Return Me.ConsultationEventSession IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is captured before any change, so PropertyModified
            ' receives the state from before the click.
            Dim sOriginalValue = Me.ConsultationEventSession IsNot Nothing
            If value = False Then
                ' Unticking clears the id through the main setter, so the usual change
                ' notifications and modified flags apply.
                Me.ConsultationEventSession = Nothing
            Else
                ' With no lookup entries only a message is shown and the session stays
                ' Nothing, so the checkbox getter still returns False.
                If AvailableConsultationEventSessionLK.Count = 0 Then
                    'can not allow the default option of Nothing
                    DisplayMessage("Select " & ConsultationEventSession_Label, "No 'Consultation Event Sessions' found. Please close this form and define at least one 'Consultation Event Session' in order to select this option")
                Else
                    ' Ticking the box picks the first available lookup entry. The session is
                    ' never left at Nothing while the box reads as checked.
                    Me.ConsultationEventSession_ConsultationEventSessionLK = AvailableConsultationEventSessionLK(0)
                    RaisePropertyChanged("ConsultationEventSession_ConsultationEventSessionLK")
                End If
            End If
            'since user has willingly changed the state of checkbox always notify that the visibility changed even if the underlying property 'IsChecked' state remains unchanged
            RaisePropertyChanged("ConsultationEventSession_IsChecked")
            RaisePropertyChanged("ConsultationEventSession_Visible")

            Me.PropertyModified("ConsultationEventSession_IsChecked", sOriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' ConsultationEventSession
    ''' </summary>
    Public ReadOnly Property ConsultationEventSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If Me.ConsultationEventSession Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' ConsultationEventSession
    ''' </summary>    
    Public ReadOnly Property ConsultationEventSession_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("ConsultationEventSession")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("ConsultationEventSession_ToolTip", "Enter Consultation Event Session")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field 
    ''' ContactCategory_Formatted
    ''' </summary>      
    Public ReadOnly Property ContactCategory_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            ' A user-supplied format takes precedence. When none is supplied the result here
            ' stays an empty string.
            If UserGetFormattedValue("ContactCategory", sFormattedValue) = False Then
                Dim nValue = ContactCategory
                sFormattedValue = ""
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "ContactCategory")>
    Public Property ContactCategory As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactCategory
            Else
                If LKDiaryViewModel Is Nothing Then
                    ' Unlike the nullable fields, a missing model and lookup gives 0 here. In
                    ' view mode the field is then hidden as empty.
                    Return 0
                Else
                    Return LKDiaryViewModel.GetValue(Of Integer?)("ContactCategory")
                End If
            End If
        End Get
        Set(ByVal value As Integer?)
            ' A null value is ignored, so this setter can never clear the category back to
            ' Nothing. The model receives only the unwrapped Integer.
            If value Is Nothing Then Return
            If Not ItemModel Is Nothing Then
                Dim sOriginalValue As Integer? = ItemModel.ContactCategory
                ' ChangePropertyValue gets the unwrapped value, since Nothing was already
                ' rejected above.
                If ChangePropertyValue(ItemModel.ContactCategory, value.Value, "ContactCategory") Then
                    Me.RaisePropertyChanged("ContactCategory")
                    ' The formatted text is derived from the category, so it must be refreshed
                    ' whenever the category changes.
                    Me.RaisePropertyChanged("ContactCategory_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True 'Mark as Modified
                ' The original value is reported as Integer? so that a model value of Nothing
                ' can be passed through unchanged.
                Me.PropertyModified("ContactCategory", sOriginalValue, True) 'notify property change
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' ContactCategory
    ''' </summary>    
    Public ReadOnly Property ContactCategory_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ContactCategory", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' ContactCategory
    ''' </summary>
    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If Me.ContactCategory = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' ContactCategory
    ''' </summary>    
    Public ReadOnly Property ContactCategory_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("ContactCategory")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field 
    ''' Cost_Formatted
    ''' </summary>      
    Public ReadOnly Property Cost_Formatted() As String
        Get
            ' An empty default is kept when user code supplies the formatted text.
            Dim sFormattedValue As String = ""
            ' User formatting wins. The currency format is only applied when user code
            ' declines.
            If UserGetFormattedValue("Cost", sFormattedValue) = False Then
                ' The "c" format uses the thread's current culture, not the UI culture used
                ' for the dates. For example, 12.5 under en-US gives "$12.50".
                sFormattedValue = String.Format("{0:c}", Cost)
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "Cost")>
    Public Property Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return 0
                Else
                    Return LKDiaryViewModel.GetValue(Of Decimal)("Cost")
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.Cost
            If ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                Me.RaisePropertyChanged("Cost")
                ' Cost_Formatted is derived from Cost, so it must be refreshed together with
                ' the value.
                Me.RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("Cost", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' Cost
    ''' </summary>    
    Public ReadOnly Property Cost_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Cost", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' Cost
    ''' </summary>
    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' In view mode a Cost of exactly 0 counts as empty and is hidden. A
                    ' non-zero cost, including a negative one, is shown.
                    If Me.Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' Cost
    ''' </summary>    
    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("Cost")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field 
    ''' CreditProcessed_Formatted
    ''' </summary>      
    Public ReadOnly Property CreditProcessed_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("CreditProcessed", sFormattedValue) = False Then
                ' The date is formatted with the UI culture, so month abbreviations follow the
                ' interface language. For example, the design-mode date 01-Jan-2000 becomes
                ' "01-Jan-00". A Nothing date gives an empty string.
                If CreditProcessed Is Nothing <> True Then sFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CreditProcessed)
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "CreditProcessed")>
    Public Property CreditProcessed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder date so a designer surface shows a
                ' formatted value.
                Return CDate("01-Jan-2000") 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.CreditProcessed Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.CreditProcessed
                End If
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKDiaryViewModel.GetValue(Of Date?)("CreditProcessed")
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.CreditProcessed
            If ChangePropertyValue(ItemModel.CreditProcessed, value, "CreditProcessed") Then
                Me.RaisePropertyChanged("CreditProcessed")
                'changing of underlying value will affect Visibility property
                Me.RaisePropertyChanged("CreditProcessed_Formatted")
                Me.RaisePropertyChanged("CreditProcessed_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("CreditProcessed", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' CreditProcessed
    ''' </summary>    
    Public ReadOnly Property CreditProcessed_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("CreditProcessed", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CreditProcessed", "Credit Processed")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets a Boolean value as a proxy for Nullable Model id value (CreditProcessed)
    ''' </summary>    
    Public Property CreditProcessed_IsChecked As Boolean
        Get
            Return Me.CreditProcessed IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is captured before the date setter runs, so
            ' PropertyModified receives the state from before the click.
            Dim sOriginalValue = Me.CreditProcessed IsNot Nothing
            If value = True Then
                ' Ticking stamps today's local date with the time cut to midnight. Setting
                ' True when a date is already present overwrites it with today, so re-ticking
                ' loses the earlier date.
                Me.CreditProcessed = System.DateTime.Now.Date
            Else
                ' Unticking clears the date through the main setter, which also refreshes the
                ' formatted text and visibility.
                Me.CreditProcessed = Nothing
            End If
            'since user has willingly changed the state of checkbox always notify that the visibility changed even if the underlying property 'IsChecked' state remains unchanged
            RaisePropertyChanged("CreditProcessed_IsChecked")
            RaisePropertyChanged("CreditProcessed_Visible")

            Me.PropertyModified("CreditProcessed_IsChecked", sOriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' CreditProcessed
    ''' </summary>
    Public ReadOnly Property CreditProcessed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreditProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If Me.CreditProcessed Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' CreditProcessed
    ''' </summary>    
    Public ReadOnly Property CreditProcessed_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("CreditProcessed")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("CreditProcessed_ToolTip", "Enter Credit Processed")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field 
    ''' CustomerConfirmed_Formatted
    ''' </summary>      
    Public ReadOnly Property CustomerConfirmed_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("CustomerConfirmed", sFormattedValue) = False Then
                ' The date is formatted with the UI culture. For example, 01-Jan-2000 becomes
                ' "01-Jan-00", and Nothing leaves the result empty.
                If CustomerConfirmed Is Nothing <> True Then sFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CustomerConfirmed)
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "CustomerConfirmed")>
    Public Property CustomerConfirmed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.CustomerConfirmed Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.CustomerConfirmed
                End If
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKDiaryViewModel.GetValue(Of Date?)("CustomerConfirmed")
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.CustomerConfirmed
            If ChangePropertyValue(ItemModel.CustomerConfirmed, value, "CustomerConfirmed") Then
                Me.RaisePropertyChanged("CustomerConfirmed")
                'changing of underlying value will affect Visibility property
                Me.RaisePropertyChanged("CustomerConfirmed_Formatted")
                Me.RaisePropertyChanged("CustomerConfirmed_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("CustomerConfirmed", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' CustomerConfirmed
    ''' </summary>    
    Public ReadOnly Property CustomerConfirmed_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("CustomerConfirmed", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerConfirmed", "Customer Confirmed")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets a Boolean value as a proxy for Nullable Model id value (CustomerConfirmed)
    ''' </summary>    
    Public Property CustomerConfirmed_IsChecked As Boolean
        Get
            Return Me.CustomerConfirmed IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is captured before the date setter runs, so
            ' PropertyModified receives the state from before the click.
            Dim sOriginalValue = Me.CustomerConfirmed IsNot Nothing
            If value = True Then
                ' Ticking stamps today's local date with the time cut to midnight. Setting
                ' True again replaces any earlier confirmation date with today.
                Me.CustomerConfirmed = System.DateTime.Now.Date
            Else
                Me.CustomerConfirmed = Nothing
            End If
            'since user has willingly changed the state of checkbox always notify that the visibility changed even if the underlying property 'IsChecked' state remains unchanged
            RaisePropertyChanged("CustomerConfirmed_IsChecked")
            RaisePropertyChanged("CustomerConfirmed_Visible")

            Me.PropertyModified("CustomerConfirmed_IsChecked", sOriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' CustomerConfirmed
    ''' </summary>
    Public ReadOnly Property CustomerConfirmed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerConfirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If Me.CustomerConfirmed Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' CustomerConfirmed
    ''' </summary>    
    Public ReadOnly Property CustomerConfirmed_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("CustomerConfirmed")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("CustomerConfirmed_ToolTip", "Enter Customer Confirmed")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field 
    ''' CustomerDisputed_Formatted
    ''' </summary>      
    Public ReadOnly Property CustomerDisputed_Formatted() As String
        Get
            Dim sFormattedValue As String = ""
            If UserGetFormattedValue("CustomerDisputed", sFormattedValue) = False Then
                ' The date is formatted with the UI culture. For example, 01-Jan-2000 becomes
                ' "01-Jan-00", and Nothing leaves the result empty.
                If CustomerDisputed Is Nothing <> True Then sFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CustomerDisputed)
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "CustomerDisputed")>
    Public Property CustomerDisputed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000") 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.CustomerDisputed Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.CustomerDisputed
                End If
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKDiaryViewModel.GetValue(Of Date?)("CustomerDisputed")
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.CustomerDisputed
            If ChangePropertyValue(ItemModel.CustomerDisputed, value, "CustomerDisputed") Then
                Me.RaisePropertyChanged("CustomerDisputed")
                'changing of underlying value will affect Visibility property
                Me.RaisePropertyChanged("CustomerDisputed_Formatted")
                Me.RaisePropertyChanged("CustomerDisputed_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("CustomerDisputed", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' CustomerDisputed
    ''' </summary>    
    Public ReadOnly Property CustomerDisputed_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("CustomerDisputed", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets a Boolean value as a proxy for Nullable Model id value (CustomerDisputed)
    ''' </summary>    
    Public Property CustomerDisputed_IsChecked As Boolean
        Get
            Return Me.CustomerDisputed IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The prior checked state is captured before the date setter runs, so
            ' PropertyModified receives the state from before the click.
            Dim sOriginalValue = Me.CustomerDisputed IsNot Nothing
            If value = True Then
                ' Ticking stamps today's local date with the time cut to midnight. Setting
                ' True again replaces any earlier dispute date with today.
                Me.CustomerDisputed = System.DateTime.Now.Date
            Else
                Me.CustomerDisputed = Nothing
            End If
            'since user has willingly changed the state of checkbox always notify that the visibility changed even if the underlying property 'IsChecked' state remains unchanged
            RaisePropertyChanged("CustomerDisputed_IsChecked")
            RaisePropertyChanged("CustomerDisputed_Visible")

            Me.PropertyModified("CustomerDisputed_IsChecked", sOriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' CustomerDisputed
    ''' </summary>
    Public ReadOnly Property CustomerDisputed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    If Me.CustomerDisputed Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the userdefined tooltip for the following field
    ''' CustomerDisputed
    ''' </summary>    
    Public ReadOnly Property CustomerDisputed_ToolTip() As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("CustomerDisputed")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("CustomerDisputed_ToolTip", "Enter Customer Disputed")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Exposes Model Property
    ''' </summary>    
    <VSEditor("tblDiary", "CustomerDisputedReason", MaxLength:=1000)>
    Public Property CustomerDisputedReason As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a readable placeholder so a designer surface shows the
                ' field's text.
                Return "(CustomerDisputedReason Value)" 'Return Default Value while in design mode
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.CustomerDisputedReason
            Else
                If LKDiaryViewModel Is Nothing Then
                    Return Nothing
                Else
                    Return LKDiaryViewModel.GetValue(Of String)("CustomerDisputedReason")
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so the reason can only be cleared by assigning an
            ' empty string.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return
            Dim sOriginalValue = ItemModel.CustomerDisputedReason
            ' Only a real change raises PropertyChanged. The modified flags below are set on
            ' every accepted assignment.
            If ChangePropertyValue(ItemModel.CustomerDisputedReason, value, "CustomerDisputedReason") Then
                Me.RaisePropertyChanged("CustomerDisputedReason")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True 'Mark as Modified
            Me.PropertyModified("CustomerDisputedReason", sOriginalValue, True) 'notify property change
        End Set
    End Property

    ''' <summary>
    ''' Gets the userdefined label for the following field
    ''' CustomerDisputedReason
    ''' </summary>    
    Public ReadOnly Property CustomerDisputedReason_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("CustomerDisputedReason", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Gets the value for the following field
    ''' CustomerDisputedReason
    ''' </summary>
    Public ReadOnly Property CustomerDisputedReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputedReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode <> ViewModeEnum.View Then Return True
                    ' In VB a Nothing string compares equal to "", so both a missing reason
                    ' and an empty one hide the field in view mode.
                    If Me.CustomerDisputedReason = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
