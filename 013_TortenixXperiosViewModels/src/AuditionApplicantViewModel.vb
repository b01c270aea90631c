' Wraps one audition applicant record for data-bound screens, on top of the pupil activity view
' model it inherits from. Every field getter falls through the same chain: a fixed placeholder in
' design mode, then the typed ItemModel, then a lookup row read by column name through
' LKAuditionApplicantViewModel, and finally the type's default value. Every setter writes through
' ChangePropertyValue and raises notifications for the field and any properties derived from it.
' It then flags the model, the parent collection when attached, and this view model as modified,
' and passes the prior value to PropertyModified. Each field's label and tooltip prefer
' user-defined text and fall back to a language string with an English default, while visibility
' asks a user-code check before looking at the view mode.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel
#Region " Constructor "


#End Region

#Region " Properties "
    ''' <summary>
    ''' Typed view of ItemModelBase: both accessors go through that base storage, so base-class code
    ''' and this class always see the same model object. The getter's CType throws if ItemModelBase
    ''' holds a model of another type, and yields Nothing when it is empty, which sends every field
    ''' getter below to its lookup fallback.
    ''' </summary>
    Public Shadows Property ItemModel() As AuditionApplicantModel
        Get
            Return CType(ItemModelBase, AuditionApplicantModel)
        End Get
        Set(ByVal value As AuditionApplicantModel)
            ItemModelBase = value
        End Set
    End Property
    Public Overrides Property AdditionalInformationForm() As Guid?
        Get
            ' Design mode returns a fixed placeholder so a designer can render the field with
            ' neither a model nor a lookup row present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue branch hands back exactly what the model holds, so an unset form
                ' reference stays Nothing instead of becoming a Guid.
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm.Value
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' Without a model the value is read from the lookup row by column name. The string
                ' must match that column, not the property; AuditionApplicant, for example, reads
                ' "ID".
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' With no ItemModel the assignment is dropped silently, even when a lookup row is
            ' present, because no setter here writes to the lookup row.
            If ItemModel IsNot Nothing Then
                ' The prior value is read before ChangePropertyValue, because that call receives
                ' the model property itself and the model holds the new value once it returns,
                ' while PropertyModified needs the old one.
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                ' Notifications fire only when ChangePropertyValue reports a change; the
                ' visibility and lookup-display names are raised as well so bindings re-read what
                ' they show for the new form reference.
                If ChangePropertyValue(Of Guid?)(ItemModel.AdditionalInformationForm, value, NameOf(AdditionalInformationForm)) Then
                    RaisePropertyChanged(NameOf(AdditionalInformationForm))
                    RaisePropertyChanged(NameOf(AdditionalInformationForm_Visible))
                    RaisePropertyChanged(NameOf(AdditionalInformationForm_AdditionalInformationFormLK))
                End If
                ' These flagging steps sit outside the change check, so assigning the value the
                ' model already holds still marks the model, the parent collection and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' The cast expects an attached item's ParentCollection to be a
                    ' ListBaseViewModelCollection(Of IPupilActivityViewModel); any other
                    ' collection type makes CType throw before Modified and PropertyModified run.
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' For a nullable field the recorded old value may be Nothing when the form was
                ' previously unset.
                PropertyModified(Of Guid?)(NameOf(AdditionalInformationForm), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc fills lbl and returns True when a user-defined label exists;
            ' otherwise the language string keyed by the field name is used, with the English text
            ' as its default.
            If UserGetLabelDsc(NameOf(AdditionalInformationForm), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationForm), "Additional Information Form")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            ' In Visual Basic a Nothing string compares equal to "", so a missing user tooltip and
            ' a blank one both fall back to the language lookup.
            Dim tt As String = UserDefinedToolTip(NameOf(AdditionalInformationForm))
            If tt = "" Then
                ' The language lookup is keyed by the _ToolTip name, while the user lookup above
                ' uses the plain field name, so the two sources use different keys for the same
                ' tooltip.
                tt = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationForm_ToolTip), "Enter Additional Information Form")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property AdditionalInformationXML() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AdditionalInformationXML
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The guard ignores a Nothing value, so string fields can be set to "" but never
            ' cleared to Nothing through this setter. The same guard appears on every string
            ' property below.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.AdditionalInformationXML
                If ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, NameOf(AdditionalInformationXML)) Then
                    RaisePropertyChanged(NameOf(AdditionalInformationXML))
                    ' The formatted companion is raised together with the raw XML so a bound
                    ' formatted display refreshes as well.
                    RaisePropertyChanged(NameOf(AdditionalInformationXML_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(AdditionalInformationXML), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property AdditionalInformationXML_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AdditionalInformationXML), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationXML), "Additional Information XML")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property AdditionalInformationXML_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(AdditionalInformationXML))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(AdditionalInformationXML_ToolTip), "Enter Additional Information XML")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property ApplicationDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
            Else
                ' Return Nothing in a Date property yields Date's default, midnight on 1 January
                ' 0001, so a view model with neither model nor lookup row reports that date rather
                ' than an empty value.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.ApplicationDateTime
                If ChangePropertyValue(Of Date)(ItemModel.ApplicationDateTime, value, NameOf(ApplicationDateTime)) Then
                    RaisePropertyChanged(NameOf(ApplicationDateTime))
                    ' ApplicationDateTime_Formatted is raised so its display text follows the new
                    ' date.
                    RaisePropertyChanged(NameOf(ApplicationDateTime_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Date)(NameOf(ApplicationDateTime), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ApplicationDateTime), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime), "Application Date Time")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(ApplicationDateTime))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(ApplicationDateTime_ToolTip), "Enter Application Date Time")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property ApplicationRef() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("ApplicationRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ApplicationRef
                If ChangePropertyValue(Of String)(ItemModel.ApplicationRef, value, NameOf(ApplicationRef)) Then
                    ' Only the field's own name is raised here; this reference has no formatted or
                    ' lookup companion to notify.
                    RaisePropertyChanged(NameOf(ApplicationRef))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(ApplicationRef), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(ApplicationRef), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(ApplicationRef), "Application Ref")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(ApplicationRef))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(ApplicationRef_ToolTip), "Enter Application Ref")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Unlike the overridden fields above, Audition is declared in this class, and its VSEditor
    ''' attribute names table tblAuditionApplicant and column Audition.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public Property Audition() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model holds Audition as a nullable Guid, since the setter passes it to
                ' ChangePropertyValue(Of Guid?). This getter returns a plain Guid, so an empty
                ' Audition on the model reads as Guid.Empty.
                Return ItemModel.Audition.GetValueOrDefault()
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid)("Audition")
            Else
                ' Nothing converts to Guid.Empty for a Guid property, so a view model without
                ' model or lookup row also reads Audition as Guid.Empty.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' As in the getter, an empty Audition reads as Guid.Empty.
                Dim oldValue As Guid = ItemModel.Audition.GetValueOrDefault()
                ' The plain Guid value widens to Guid? on the way in, so this setter always stores
                ' a value and can never return the model's Audition to empty.
                If ChangePropertyValue(Of Guid?)(ItemModel.Audition, value, NameOf(Audition)) Then
                    RaisePropertyChanged(NameOf(Audition))
                    RaisePropertyChanged(NameOf(Audition_AuditionLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' PropertyModified is typed Of Guid here with the defaulted old value, so an
                ' Audition that was empty before the change is recorded as Guid.Empty.
                PropertyModified(Of Guid)(NameOf(Audition), oldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property Audition_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Audition), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(Audition), "Audition")
            End If
            Return lbl
        End Get
    End Property
    ReadOnly Property Audition_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field shown or hidden; any result
            ' outside the three listed cases hides it.
            Select Case UserCodeCheckVisibility(NameOf(Audition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code decision the field is shown in every view mode, List and
                    ' View through the first case and all other modes through Case Else.
                    Select Case ViewMode
                        Case VMViewMode.List, VMViewMode.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property Audition_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(Audition))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(Audition_ToolTip), "Enter Audition")
            End If
            Return tt
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "AuditionApplicant")>
    Public Property AuditionApplicant() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuditionApplicant
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' The lookup fallback reads the row's "ID" column, not a column named
                ' AuditionApplicant.
                Return LKAuditionApplicantViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' Under Option Strict this assignment compiles only because the model keeps
                ' AuditionApplicant as a non-nullable Guid, unlike Audition, so
                ' ChangePropertyValue is called Of Guid.
                Dim oldValue As Guid = ItemModel.AuditionApplicant
                If ChangePropertyValue(Of Guid)(ItemModel.AuditionApplicant, value, NameOf(AuditionApplicant)) Then
                    RaisePropertyChanged(NameOf(AuditionApplicant))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)(NameOf(AuditionApplicant), oldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property AuditionApplicant_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuditionApplicant), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant), "Audition Applicant")
            End If
            Return lbl
        End Get
    End Property
    ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewMode.List, VMViewMode.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property AuditionApplicant_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(AuditionApplicant))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant_ToolTip), "Enter Audition Applicant")
            End If
            Return tt
        End Get
    End Property

    ReadOnly Property AuditionResultXML_Formatted() As String
        Get
            Dim v As String = ""
            ' UserGetFormattedValue may supply the display text; otherwise FormatXMLContent
            ' formats the raw value, which comes through the getter's fallback chain, so in design
            ' mode the placeholder text is what gets formatted.
            If Me.UserGetFormattedValue(NameOf(AuditionResultXML), v) = False Then
                v = CoreFunctions.FormatXMLContent(AuditionResultXML)
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=10000 appears only on the editor attribute; the setter itself puts no length
    ''' limit on the value.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AuditionResultXML", MaxLength:=10000)>
    Public Property AuditionResultXML() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionResultXML Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuditionResultXML
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("AuditionResultXML")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.AuditionResultXML
                If ChangePropertyValue(Of String)(ItemModel.AuditionResultXML, value, NameOf(AuditionResultXML)) Then
                    RaisePropertyChanged(NameOf(AuditionResultXML))
                    RaisePropertyChanged(NameOf(AuditionResultXML_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(AuditionResultXML), oldValue, True)
            End If
        End Set
    End Property
    ReadOnly Property AuditionResultXML_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(AuditionResultXML), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(AuditionResultXML), "Audition Result XML")
            End If
            Return lbl
        End Get
    End Property
    ReadOnly Property AuditionResultXML_Visible() As Boolean
        Get
            ' User code decides first, as for the other fields; only the Notspecified case looks
            ' at the content.
            Select Case UserCodeCheckVisibility(NameOf(AuditionResultXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMViewMode.View
                            ' In View mode an empty result is hidden. Since Nothing equals "" in
                            ' this comparison, a record with no XML, or a view model with no model
                            ' and no lookup row, hides it too. List and all other modes always
                            ' show it.
                            If AuditionResultXML = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case VMViewMode.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property AuditionResultXML_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(AuditionResultXML))
            If tt = "" Then
                ' As with the other tooltips, a blank user tooltip falls back to the language
                ' string keyed by AuditionResultXML_ToolTip.
                tt = XperiosLanguage.GetLanguageString(NameOf(AuditionResultXML_ToolTip), "Enter Audition Result XML")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property Booker() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Booker follows the same nullable pattern as AdditionalInformationForm: an unset
                ' Booker on the model reads as Nothing, not as a Guid.
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker.Value
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("Booker")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Booker
                If ChangePropertyValue(Of Guid?)(ItemModel.Booker, value, NameOf(Booker)) Then
                    RaisePropertyChanged(NameOf(Booker))
                    ' Booker_Visible and Booker_BookerLK are raised with Booker so bindings
                    ' re-read them after a real change.
                    RaisePropertyChanged(NameOf(Booker_Visible))
                    RaisePropertyChanged(NameOf(Booker_BookerLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' A Booker that was previously unset is recorded here as a Nothing old value.
                PropertyModified(Of Guid?)(NameOf(Booker), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property Booker_Label() As String
        Get
            Dim lbl As String = ""
            ' Only a False result from UserGetLabelDsc leads to the language lookup; a user label
            ' that is supplied is returned as it is.
            If UserGetLabelDsc(NameOf(Booker), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(Booker), "Booker")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property Booker_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(Booker))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(Booker_ToolTip), "Enter Booker")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property Bursary1() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Bursary1 follows the same nullable reference pattern as Booker, with its own
                ' lookup column and companion properties.
                If ItemModel.Bursary1.HasValue Then
                    Return ItemModel.Bursary1.Value
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("Bursary1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Bursary1
                If ChangePropertyValue(Of Guid?)(ItemModel.Bursary1, value, NameOf(Bursary1)) Then
                    RaisePropertyChanged(NameOf(Bursary1))
                    RaisePropertyChanged(NameOf(Bursary1_Visible))
                    ' The lookup-display companion is raised with the bursary reference so a bound
                    ' name or description follows the new value.
                    RaisePropertyChanged(NameOf(Bursary1_Bursary1LK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Bursary1), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property Bursary1_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Bursary1), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(Bursary1), "Bursary 1")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property Bursary1_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(Bursary1))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(Bursary1_ToolTip), "Enter Bursary 1")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property Bursary1Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time amount is 1, so a designer shows a non-zero number.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Nothing becomes 0 for a Decimal property, so a view model with neither model nor
                ' lookup row reports a zero amount, which looks the same as a stored zero.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Bursary1Amt
                If ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, NameOf(Bursary1Amt)) Then
                    RaisePropertyChanged(NameOf(Bursary1Amt))
                    ' Bursary1Amt_Formatted is raised so the formatted amount follows the raw
                    ' value.
                    RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Decimal)(NameOf(Bursary1Amt), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Bursary1Amt), lbl) = False Then
                ' The English default is only used when the language lookup has no entry under the
                ' Bursary1Amt key.
                lbl = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt), "Bursary 1 Amt")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property Bursary1Amt_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt_ToolTip), "Enter Bursary 1 Amt")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property Bursary2() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Bursary2 mirrors Bursary1 with its own model field, lookup column and companion
                ' properties.
                If ItemModel.Bursary2.HasValue Then
                    Return ItemModel.Bursary2.Value
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("Bursary2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Bursary2
                ' Only a change that ChangePropertyValue reports raises the three notifications;
                ' the modified flags below are set either way.
                If ChangePropertyValue(Of Guid?)(ItemModel.Bursary2, value, NameOf(Bursary2)) Then
                    RaisePropertyChanged(NameOf(Bursary2))
                    RaisePropertyChanged(NameOf(Bursary2_Visible))
                    RaisePropertyChanged(NameOf(Bursary2_Bursary2LK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)(NameOf(Bursary2), oldValue, True)
            End If
        End Set
    End Property
    Overrides ReadOnly Property Bursary2_Label() As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc(NameOf(Bursary2), lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString(NameOf(Bursary2), "Bursary 2")
            End If
            Return lbl
        End Get
    End Property
    Overrides ReadOnly Property Bursary2_ToolTip() As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(Bursary2))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString(NameOf(Bursary2_ToolTip), "Enter Bursary 2")
            End If
            Return tt
        End Get
    End Property

    Public Overrides Property Bursary2Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' The amount comes from the model whenever one is attached; the lookup row is read
                ' only when ItemModel is Nothing.
                Return ItemModel.Bursary2Amt
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.Bursary2Amt
                If ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, NameOf(Bursary2Amt)) Then
                    RaisePropertyChanged(NameOf(Bursary2Amt))
                    RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
                End If
                ' As in every setter here, assigning 0 when the model already holds 0 raises no
                ' notification but still marks the model, the parent collection and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    CType(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                End If
                Modified = True
                ' The old amount is recorded even when it equals the new one, because this call
                ' sits outside the change check.
                PropertyModified(Of Decimal)(NameOf(Bursary2Amt), oldValue, True)
            End If
        End Set
    End Property

#End Region

#Region " Methods "

#End Region
End Class
