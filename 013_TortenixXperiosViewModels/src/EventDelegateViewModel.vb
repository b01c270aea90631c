' Exposes an event delegate record to bindings by overriding base-class properties, one value
' property per field plus a label and a tooltip for each. Every value getter returns a fixed
' placeholder at design time, then reads the wrapped model, then falls back to the lookup view
' model when no model is set. Every setter writes only when a model is set. When
' ChangePropertyValue reports a change, the setter raises notifications for the property and for
' its formatted, visible or lookup companions. It then marks the model, this view model and, when
' attached, the parent collection as modified, and hands the old value to PropertyModified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Inherits from <see cref="PupilActivityViewModel"/>, this class is responsible for managing the view model for a <see cref="EventDelegateModel"/>.
''' </summary>
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Typed view over ItemModelBase. Every getter and setter below tests this for Nothing first,
    ''' so assigning a model switches every value from the lookup view model to the model, and
    ''' clearing it turns every setter into a no-op.
    ''' </summary>
    Public Property ItemModel As EventDelegateModel
        Get
            Return ItemModelBase
        End Get
        Set(value As EventDelegateModel)
            ItemModelBase = value
        End Set
    End Property

    Public Overrides Property AdditionalInformationForm As Guid?
        Get
            ' The design-mode check comes first so a designer surface gets a parsed placeholder
            ' without touching the model or the lookup view model.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches give the same result as passing the nullable through: a model
                ' without a value yields a Guid? with no value, not the design-time placeholder.
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm.Value
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The fallback key is a literal string rather than NameOf, so it must be kept in
                ' step by hand if the property is renamed.
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no model the assignment is dropped silently; nothing is forwarded to the lookup
            ' view model the getter falls back to.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' as it stood before this assignment.
                Dim _oldValue As Guid? = ItemModel.AdditionalInformationForm
                ' Notifications fire only when ChangePropertyValue returns True. The visible and
                ' lookup companions are raised too because bindings on them depend on this key.
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, NameOf(AdditionalInformationForm)) Then
                    Me.RaisePropertyChanged(NameOf(AdditionalInformationForm))
                    Me.RaisePropertyChanged(NameOf(AdditionalInformationForm_Visible))
                    Me.RaisePropertyChanged(NameOf(AdditionalInformationForm_AdditionalInformationFormLK))
                End If
                ' This bookkeeping sits outside the change test, so assigning the value already
                ' held still marks the model and this view model as modified and still calls
                ' PropertyModified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while Attached is True; a detached view
                ' model flags only itself.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(AdditionalInformationForm), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim _s As String = ""
            ' UserGetLabelDsc gets the first chance to fill _s; only when it returns False does
            ' the language lookup run, keyed by the bare property name with the English text as
            ' default.
            If Not UserGetLabelDsc(NameOf(AdditionalInformationForm), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationForm), "Additional Information Form")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(AdditionalInformationForm))
            ' The tooltip language key adds the _ToolTip suffix, so it is a separate entry from
            ' the label. In VB, Nothing = "" is True, so a Nothing from UserDefinedToolTip also
            ' takes the fallback.
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationForm_ToolTip), "Enter Additional Information Form")
            Return _s
        End Get
    End Property

    Public Overrides Property AdditionalInformationXML As String
        Get
            ' The design-time text embeds the property name so each field is recognisable on a
            ' designer surface.
            If IsDesignMode Then Return "(AdditionalInformationXML Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.AdditionalInformationXML
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' When no model is set, the value comes from the lookup view model. With neither
                ' set, the getter returns Nothing.
                Return LKEventDelegateViewModel.GetValue(Of String)("AdditionalInformationXML")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so this field cannot be cleared to Nothing
            ' through the property; an empty string still passes and is written.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.AdditionalInformationXML
                    If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, NameOf(AdditionalInformationXML)) Then
                        Me.RaisePropertyChanged(NameOf(AdditionalInformationXML))
                        ' The formatted companion is raised alongside so any display derived from
                        ' the XML re-reads it.
                        Me.RaisePropertyChanged(NameOf(AdditionalInformationXML_Formatted))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(AdditionalInformationXML), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim _s As String = ""
            ' Same label lookup order as the other fields; only the key and the English default
            ' differ.
            If Not UserGetLabelDsc(NameOf(AdditionalInformationXML), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationXML), "Additional Information XML")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(AdditionalInformationXML))
            ' If neither a user tooltip nor a language entry exists, the English default "Enter
            ' Additional Information XML" is shown.
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationXML_ToolTip), "Enter Additional Information XML")
            Return _s
        End Get
    End Property

    Public Overrides Property ApplicationDateTime As Date
        Get
            ' The design-time placeholder is a string literal converted to Date on return.
            If IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Date)("ApplicationDateTime")
            Else
                ' Nothing in a Date return yields the default Date, so an unbound view model
                ' reports midnight on 1 January of year 1 rather than an empty value.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Date = ItemModel.ApplicationDateTime
                ' ApplicationDateTime is a non-nullable Date, so unlike the nullable fields there
                ' is no HasValue branch. Only the formatted companion is re-raised on change.
                If ChangePropertyValue(ItemModel.ApplicationDateTime, value, NameOf(ApplicationDateTime)) Then
                    Me.RaisePropertyChanged(NameOf(ApplicationDateTime))
                    Me.RaisePropertyChanged(NameOf(ApplicationDateTime_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ApplicationDateTime), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim _s As String = ""
            ' The label falls back to "Application Date Time" when no user label is configured.
            If Not UserGetLabelDsc(NameOf(ApplicationDateTime), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime), "Application Date Time")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(ApplicationDateTime))
            ' The tooltip key is ApplicationDateTime_ToolTip, distinct from the label key.
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime_ToolTip), "Enter Application Date Time")
            Return _s
        End Get
    End Property

    Public Overrides Property ApplicationRef As String
        Get
            If IsDesignMode Then Return "(ApplicationRef Value)"
            If ItemModel IsNot Nothing Then
                ' Returned as stored; a model holding Nothing passes Nothing through.
                Return ItemModel.ApplicationRef
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("ApplicationRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other string fields, Nothing is rejected before the model is even
            ' checked.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.ApplicationRef
                    ' ApplicationRef has no formatted, visible or lookup companion, so only its
                    ' own name is raised.
                    If ChangePropertyValue(ItemModel.ApplicationRef, value, NameOf(ApplicationRef)) Then
                        Me.RaisePropertyChanged(NameOf(ApplicationRef))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(ApplicationRef), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Label As String
        Get
            Dim _s As String = ""
            ' Label key is the bare property name ApplicationRef.
            If Not UserGetLabelDsc(NameOf(ApplicationRef), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(ApplicationRef), "Application Ref")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(ApplicationRef))
            ' An empty user tooltip falls back to the language entry.
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(ApplicationRef_ToolTip), "Enter Application Ref")
            Return _s
        End Get
    End Property

    Public Overrides Property Booker As Guid?
        Get
            ' The design-time placeholder goes through Guid.Parse, the same as the other Guid?
            ' fields.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A model with no Booker returns an empty nullable; the lookup view model is not
                ' consulted once a model is set.
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker.Value
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("Booker")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Guid? = ItemModel.Booker
                ' On change, the visible and lookup companions are raised so the booker lookup and
                ' its visibility refresh together.
                If ChangePropertyValue(ItemModel.Booker, value, NameOf(Booker)) Then
                    Me.RaisePropertyChanged(NameOf(Booker))
                    Me.RaisePropertyChanged(NameOf(Booker_Visible))
                    Me.RaisePropertyChanged(NameOf(Booker_BookerLK))
                End If
                ' Runs even when the value was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Booker), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Booker_Label As String
        Get
            Dim _s As String = ""
            ' The English default equals the property name here, so a missing language entry shows
            ' "Booker".
            If Not UserGetLabelDsc(NameOf(Booker), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(Booker), "Booker")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property Booker_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(Booker))
            ' The tooltip falls back to "Enter Booker".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(Booker_ToolTip), "Enter Booker")
            Return _s
        End Get
    End Property

    Public Overrides Property Bursary1 As Guid?
        Get
            ' Same design-time placeholder as the other Guid? fields.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue Then
                    Return ItemModel.Bursary1.Value
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' Read from the lookup view model under the literal key "Bursary1".
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("Bursary1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Guid? = ItemModel.Bursary1
                ' Bursary1 raises its visible and lookup companions. Its amount is a separate
                ' property, Bursary1Amt, and is not re-raised here.
                If ChangePropertyValue(ItemModel.Bursary1, value, NameOf(Bursary1)) Then
                    Me.RaisePropertyChanged(NameOf(Bursary1))
                    Me.RaisePropertyChanged(NameOf(Bursary1_Visible))
                    Me.RaisePropertyChanged(NameOf(Bursary1_Bursary1LK))
                End If
                ' Model, view model and parent flags are all set even when nothing changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary1), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            Dim _s As String = ""
            ' The default label inserts a space, giving "Bursary 1".
            If Not UserGetLabelDsc(NameOf(Bursary1), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary1), "Bursary 1")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(Bursary1))
            ' The tooltip falls back to "Enter Bursary 1".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary1_ToolTip), "Enter Bursary 1")
            Return _s
        End Get
    End Property

    Public Overrides Property Bursary1Amt As Decimal
        Get
            ' The design-time amount is 1, so a designer shows a non-zero figure for formatting
            ' checks.
            If IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Nothing in a Decimal return yields 0, so an unbound view model reports an amount
                ' of zero that cannot be told apart from a stored zero.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Decimal = ItemModel.Bursary1Amt
                ' Only the formatted companion is raised on change; Bursary1 and its lookup are
                ' left alone.
                If ChangePropertyValue(ItemModel.Bursary1Amt, value, NameOf(Bursary1Amt)) Then
                    Me.RaisePropertyChanged(NameOf(Bursary1Amt))
                    Me.RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
                End If
                ' Marks modified regardless of whether the amount actually changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary1Amt), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim _s As String = ""
            ' The label falls back to "Bursary 1 Amt".
            If Not UserGetLabelDsc(NameOf(Bursary1Amt), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt), "Bursary 1 Amt")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            ' The tooltip falls back to "Enter Bursary 1 Amt".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt_ToolTip), "Enter Bursary 1 Amt")
            Return _s
        End Get
    End Property

    Public Overrides Property Bursary2 As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' The second bursary mirrors the first, reading its own model field.
                If ItemModel.Bursary2.HasValue Then
                    Return ItemModel.Bursary2.Value
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("Bursary2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Guid? = ItemModel.Bursary2
                ' Raises the visible and lookup companions of Bursary2 only; the Bursary1
                ' notifications are untouched.
                If ChangePropertyValue(ItemModel.Bursary2, value, NameOf(Bursary2)) Then
                    Me.RaisePropertyChanged(NameOf(Bursary2))
                    Me.RaisePropertyChanged(NameOf(Bursary2_Visible))
                    Me.RaisePropertyChanged(NameOf(Bursary2_Bursary2LK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary2), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Label As String
        Get
            Dim _s As String = ""
            ' The label falls back to "Bursary 2".
            If Not UserGetLabelDsc(NameOf(Bursary2), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary2), "Bursary 2")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(Bursary2))
            ' The tooltip falls back to "Enter Bursary 2".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary2_ToolTip), "Enter Bursary 2")
            Return _s
        End Get
    End Property

    Public Overrides Property Bursary2Amt As Decimal
        Get
            ' Same design-time amount of 1 as Bursary1Amt.
            If IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                ' As with Bursary1Amt, the no-source case yields 0.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Decimal = ItemModel.Bursary2Amt
                ' On change, the formatted companion is raised.
                If ChangePropertyValue(ItemModel.Bursary2Amt, value, NameOf(Bursary2Amt)) Then
                    Me.RaisePropertyChanged(NameOf(Bursary2Amt))
                    Me.RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Bursary2Amt), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim _s As String = ""
            ' The label falls back to "Bursary 2 Amt".
            If Not UserGetLabelDsc(NameOf(Bursary2Amt), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt), "Bursary 2 Amt")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(Bursary2Amt))
            ' The tooltip falls back to "Enter Bursary 2 Amt".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt_ToolTip), "Enter Bursary 2 Amt")
            Return _s
        End Get
    End Property

    Public Overrides Property ChangeRequestDate As Date?
        Get
            ' The string placeholder is converted to the nullable Date return type.
            If IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                ' Unlike ApplicationDateTime, this field is nullable, so a model without a date
                ' returns an empty nullable rather than the year-1 default.
                If ItemModel.ChangeRequestDate.HasValue Then
                    Return ItemModel.ChangeRequestDate.Value
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Date?)("ChangeRequestDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Date? = ItemModel.ChangeRequestDate
                ' Three companions are raised here, formatted and visible, because this date
                ' drives both its display text and its visibility.
                If ChangePropertyValue(ItemModel.ChangeRequestDate, value, NameOf(ChangeRequestDate)) Then
                    Me.RaisePropertyChanged(NameOf(ChangeRequestDate))
                    Me.RaisePropertyChanged(NameOf(ChangeRequestDate_Formatted))
                    Me.RaisePropertyChanged(NameOf(ChangeRequestDate_Visible))
                End If
                ' Bookkeeping also runs when the same date, or Nothing again, is assigned.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ChangeRequestDate), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim _s As String = ""
            ' The label falls back to "Change Request Date".
            If Not UserGetLabelDsc(NameOf(ChangeRequestDate), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestDate), "Change Request Date")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(ChangeRequestDate))
            ' The tooltip falls back to "Enter Change Request Date".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestDate_ToolTip), "Enter Change Request Date")
            Return _s
        End Get
    End Property

    Public Overrides Property ChangeRequestInfo As String
        Get
            If IsDesignMode Then Return "(ChangeRequestInfo Value)"
            If ItemModel IsNot Nothing Then
                ' Returned as stored, including Nothing.
                Return ItemModel.ChangeRequestInfo
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of String)("ChangeRequestInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped, so the info text can be emptied only by assigning
            ' an empty string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim _oldValue As String = ItemModel.ChangeRequestInfo
                    ' Only the property itself is raised; there is no formatted or visible
                    ' companion.
                    If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, NameOf(ChangeRequestInfo)) Then
                        Me.RaisePropertyChanged(NameOf(ChangeRequestInfo))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(ChangeRequestInfo), _oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim _s As String = ""
            ' The label falls back to "Change Request Info".
            If Not UserGetLabelDsc(NameOf(ChangeRequestInfo), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestInfo), "Change Request Info")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(ChangeRequestInfo))
            ' The tooltip falls back to "Enter Change Request Info".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(ChangeRequestInfo_ToolTip), "Enter Change Request Info")
            Return _s
        End Get
    End Property

    Public Overrides Property Debtor As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A model with no debtor returns an empty nullable.
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor.Value
                Else
                    Return Nothing
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("Debtor")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim _oldValue As Guid? = ItemModel.Debtor
                ' On change, the visible and lookup companions are raised so the debtor lookup
                ' display stays in step with the stored key.
                If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) Then
                    Me.RaisePropertyChanged(NameOf(Debtor))
                    Me.RaisePropertyChanged(NameOf(Debtor_Visible))
                    Me.RaisePropertyChanged(NameOf(Debtor_DebtorLK))
                End If
                ' Runs whether or not ChangePropertyValue detected a change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Debtor), _oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim _s As String = ""
            ' The English default equals the property name, "Debtor".
            If Not UserGetLabelDsc(NameOf(Debtor), _s) Then _s = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            Return _s
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim _s As String = UserDefinedToolTip(NameOf(Debtor))
            ' The tooltip falls back to "Enter Debtor".
            If _s = "" Then _s = XperiosLanguage.GetLanguageString(NameOf(Debtor_ToolTip), "Enter Debtor")
            Return _s
        End Get
    End Property
End Class
