' Exposes the fields of a hire record to the user interface as bindable properties, each
' overriding a member of PupilActivityViewModel and paired with a label and a tooltip. Getters
' read from the wrapped HireModel when one is attached, fall back to LKHireViewModel by field name
' when it is not, and return a fixed placeholder in designer mode. Setters go through
' ChangePropertyValue and raise notifications for the property and the display members derived
' from it. They then flag the model, the owning collection and this view model as modified, and
' report the old value through PropertyModified. Labels and tooltips prefer user-defined text and
' otherwise use XperiosLanguage with an English default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Get the Model class referred to by this ViewModel
    ''' </summary>
    Public Shadows Property ItemModel() As HireModel
        Get
            ' DirectCast gives a typed view of the base-class storage. A Nothing ItemModelBase
            ' yields Nothing, but an object of any other type makes this getter throw
            ' InvalidCastException, and every property below reads through this getter.
            Return DirectCast(ItemModelBase, HireModel)
        End Get
        Set(value As HireModel)
            ' Replaces the shared base storage, so every property below reads and writes the new
            ' model at once. No change notification is raised here, so bound controls are not told
            ' that the values behind them changed.
            ItemModelBase = value
        End Set
    End Property

    '*********************************************************************************************'
#Region " Academic Year "
    ''' <summary>
    ''' Property supporting UI mapping of Academic Year
    ''' </summary>
    Public Overrides Property AcademicYear() As Guid?
        Get
            Const Method As String = "AcademicYear.Get"
            ' Designer mode is tested first, so no model or lookup access happens while a view is
            ' being designed; a fixed placeholder Guid is shown instead.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The model takes precedence. When ItemModel exists its value is returned even if it
            ' is empty, and LKHireViewModel is not consulted at all.
            If ItemModel IsNot Nothing Then
                ' Both branches give the same result, a Guid? with or without a value; the
                ' HasValue test only makes the empty case explicit.
                If ItemModel.AcademicYear.HasValue Then
                    Return ItemModel.AcademicYear
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup is by the field name as a string, so renaming the property without
                ' changing this text silently breaks the fallback.
                Return LKHireViewModel.GetValue(Of Guid?)("AcademicYear")
            End If
            ' Reached only when there is neither a model nor a lookup view model, giving an empty
            ' Guid?.
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "AcademicYear.Set"
            ' Without a model the assignment is dropped silently: no notification fires, nothing
            ' is flagged as modified and PropertyModified is not called.
            If ItemModel Is Nothing Then Return
            ' Captured before the change, so PropertyModified at the end receives the value from
            ' before the assignment, for example Nothing when a year is picked for the first time.
            Dim oldValue = ItemModel.AcademicYear
            ' Notifications are raised only when ChangePropertyValue returns True. The value, its
            ' visibility and its lookup member are refreshed together because all three derive
            ' from this field.
            If ChangePropertyValue(Of Guid?)(ItemModel.AcademicYear, value, "AcademicYear") Then
                RaisePropertyChanged("AcademicYear")
                RaisePropertyChanged("AcademicYear_Visible")
                RaisePropertyChanged("AcademicYear_AcademicYearLK")
            End If
            ' From here on the steps run whether or not the value differed. Assigning the current
            ' value again still marks the model, the collection and this view model as modified,
            ' and still calls PropertyModified.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only when Attached is set, so a detached view model
            ' raises only its own Modified flag.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Called last, after all modified flags are set, with the field name and the captured
            ' old value.
            Me.PropertyModified(Of Guid?)("AcademicYear", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property AcademicYear_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            ' When UserGetLabelDsc returns True, whatever it leaves in Result is shown. Only when
            ' it returns False is the language string looked up, keyed by the bare field name with
            ' the English caption as the default.
            If Not UserGetLabelDsc("AcademicYear", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' A user-defined tooltip wins. In Visual Basic a Nothing string also compares equal to
            ' "", so both a missing and a blank user tooltip fall through to the language lookup.
            Dim result As String = UserDefinedToolTip("AcademicYear")
            If result = "" Then
                ' Tooltip keys add the _ToolTip suffix while label keys use the bare field name,
                ' so the two texts are translated independently.
                result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Accepted Date "
    ''' <summary>
    ''' Property supporting UI mapping of Accepted Date
    ''' </summary>
    Public Overrides Property AcceptedDate() As Date?
        Get
            Const Method As String = "AcceptedDate.Get"
            ' The string literal becomes a Date through implicit conversion, which compiles only
            ' with Option Strict off. The placeholder is 1 January 2000.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                If ItemModel.AcceptedDate.HasValue Then
                    ' A date is returned only when the model holds one; otherwise the empty Date?
                    ' below is returned, never a default date.
                    Return ItemModel.AcceptedDate
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                ' Same string-keyed fallback as the other fields; the type argument Date? must
                ' match what the lookup holds for this name.
                Return LKHireViewModel.GetValue(Of Date?)("AcceptedDate")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            Const Method As String = "AcceptedDate.Set"
            ' As with every setter here, a missing model means the new date is discarded without
            ' any notice to the caller.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.AcceptedDate
            ' AcceptedDate refreshes three members (value, formatted text and visibility), unlike
            ' ApplicationDateTime, which has no visibility member.
            If ChangePropertyValue(Of Date?)(ItemModel.AcceptedDate, value, "AcceptedDate") Then
                RaisePropertyChanged("AcceptedDate")
                RaisePropertyChanged("AcceptedDate_Formatted")
                RaisePropertyChanged("AcceptedDate_Visible")
            End If
            ' This bookkeeping is identical in every setter of the class and runs even when
            ' ChangePropertyValue reported no change.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Date?)("AcceptedDate", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property AcceptedDate_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("AcceptedDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property AcceptedDate_ToolTip() As String
        Get
            ' The user-defined tooltip is looked up under the same bare key as the label, while
            ' the translated fallback uses AcceptedDate_ToolTip.
            Dim result As String = UserDefinedToolTip("AcceptedDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcceptedDate_ToolTip", "Enter Accepted Date")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " ActivityRate "
    ''' <summary>
    ''' Property supporting UI mapping of Activity Rate
    ''' </summary>
    Public Overrides Property ActivityRate() As Guid?
        Get
            Const Method As String = "ActivityRate.Get"
            ' Same placeholder Guid as the other key fields in designer mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The field name is passed as text here and again in the notifications below; all
                ' of these strings must stay in step with the property name.
                Return LKHireViewModel.GetValue(Of Guid?)("ActivityRate")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "ActivityRate.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ActivityRate
            ' Lookup members follow the pattern Name_NameLK, so ActivityRate_ActivityRateLK is
            ' refreshed whenever the key changes, letting a bound description follow the selected
            ' rate.
            If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate, value, "ActivityRate") Then
                RaisePropertyChanged("ActivityRate")
                RaisePropertyChanged("ActivityRate_Visible")
                RaisePropertyChanged("ActivityRate_ActivityRateLK")
            End If
            ' Marked modified even if the same rate was reselected.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("ActivityRate", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property ActivityRate_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("ActivityRate", Result) Then
                ' Key ActivityRate, default caption Activity Rate; a translation entry under the
                ' key replaces the default.
                Result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property ActivityRate_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityRate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " AdditionalInformationForm "
    ''' <summary>
    ''' Property supporting UI mapping of Additional Information Form
    ''' </summary>
    Public Overrides Property AdditionalInformationForm() As Guid?
        Get
            Const Method As String = "AdditionalInformationForm.Get"
            ' Placeholder Guid in designer mode, as for the other key fields.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                ' Reached only when no model is attached; once a model exists this lookup value is
                ' ignored even if the model's field is empty.
                Return LKHireViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "AdditionalInformationForm.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.AdditionalInformationForm
            ' The three notifications run in order: value, visibility, lookup member. A binding on
            ' any other member derived from this field is not told of the change.
            If ChangePropertyValue(Of Guid?)(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                RaisePropertyChanged("AdditionalInformationForm")
                RaisePropertyChanged("AdditionalInformationForm_Visible")
                RaisePropertyChanged("AdditionalInformationForm_AdditionalInformationFormLK")
            End If
            ' Runs even when the form key did not change, so the model and its collection are
            ' still flagged.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("AdditionalInformationForm", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("AdditionalInformationForm", Result) Then
                Result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("AdditionalInformationForm")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " AdditionalInformationXML "
    ''' <summary>
    ''' Property supporting UI mapping of Additional Information XML
    ''' </summary>
    Public Overrides Property AdditionalInformationXML() As String
        Get
            Const Method As String = "AdditionalInformationXML.Get"
            ' In designer mode this returns readable placeholder text rather than XML.
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            ' No HasValue step is needed for a String; the model's value, Nothing included, is
            ' returned as it stands.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AdditionalInformationXML
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of String)("AdditionalInformationXML")
            End If
            Return Nothing
        End Get
        Set(value As String)
            Const Method As String = "AdditionalInformationXML.Set"
            ' The Nothing test runs before the model test. A Nothing assignment is therefore
            ' ignored even with a model attached: the old text stays, and no notification or
            ' modified flag results.
            If value Is Nothing Then Return 'do not remove this or DB insert will fail!
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.AdditionalInformationXML
            ' Only the value and its formatted text are refreshed; this field has neither a
            ' visibility member nor a lookup member.
            If ChangePropertyValue(Of String)(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                RaisePropertyChanged("AdditionalInformationXML")
                RaisePropertyChanged("AdditionalInformationXML_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Receives the earlier text, which may itself be Nothing if the model was loaded that
            ' way.
            Me.PropertyModified(Of String)("AdditionalInformationXML", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationXML_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("AdditionalInformationXML", Result) Then
                Result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("AdditionalInformationXML")
            If result = "" Then
                ' The fallback tooltip text names the field as XML, matching its label default.
                result = XperiosLanguage.GetLanguageString("AdditionalInformationXML_ToolTip", "Enter Additional Information XML")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " ApplicationDateTime "
    ''' <summary>
    ''' Property supporting UI mapping of Application Date Time
    ''' </summary>
    Public Overrides Property ApplicationDateTime() As Date
        Get
            Const Method As String = "ApplicationDateTime.Get"
            ' ApplicationDateTime is a non-nullable Date, so the placeholder string converts to a
            ' concrete date and there is no empty state to display.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                ' Returned directly with no HasValue test because a Date always has a value.
                Return ItemModel.ApplicationDateTime
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Date)("ApplicationDateTime")
            End If
            ' Nothing converted to Date is the type's default, midnight on 1 January of year 1. An
            ' unbound view therefore shows that date rather than a blank.
            Return Nothing
        End Get
        Set(value As Date)
            Const Method As String = "ApplicationDateTime.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ApplicationDateTime
            ' Only the value and its formatted text are refreshed. Unlike AcceptedDate, no
            ' visibility notification is raised.
            If ChangePropertyValue(Of Date)(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                RaisePropertyChanged("ApplicationDateTime")
                RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The old value passed here is a concrete Date, never Nothing, because the field
            ' cannot be empty.
            Me.PropertyModified(Of Date)("ApplicationDateTime", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("ApplicationDateTime", Result) Then
                Result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("ApplicationDateTime")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Booker "
    ''' <summary>
    ''' Property supporting UI mapping of Booker
    ''' </summary>
    Public Overrides Property Booker() As Guid?
        Get
            Const Method As String = "Booker.Get"
            ' Placeholder Guid in designer mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Booker.HasValue Then
                    Return ItemModel.Booker
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                ' Reached only when no model is attached.
                Return LKHireViewModel.GetValue(Of Guid?)("Booker")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "Booker.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Booker
            ' Example: switching from booker A to booker B raises Booker, Booker_Visible and
            ' Booker_BookerLK. The model is then flagged as modified and A is handed to
            ' PropertyModified as the old value.
            If ChangePropertyValue(Of Guid?)(ItemModel.Booker, value, "Booker") Then
                RaisePropertyChanged("Booker")
                RaisePropertyChanged("Booker_Visible")
                RaisePropertyChanged("Booker_BookerLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' Called even when A and B were the same key, because this call sits outside the
            ' change test.
            Me.PropertyModified(Of Guid?)("Booker", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property Booker_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("Booker", Result) Then
                ' The key and the default text are identical, so a language with no entry still
                ' shows Booker.
                Result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property Booker_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Booker")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Bursary1 "
    ''' <summary>
    ''' Property supporting UI mapping of Bursary 1
    ''' </summary>
    Public Overrides Property Bursary1() As Guid?
        Get
            Const Method As String = "Bursary1.Get"
            ' Placeholder Guid in designer mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary1.HasValue Then
                    Return ItemModel.Bursary1
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Guid?)("Bursary1")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "Bursary1.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary1
            ' Bursary1 and its amount Bursary1Amt are separate properties. Changing the bursary
            ' key does not notify Bursary1Amt or Bursary1Amt_Formatted, so any amount shown stays
            ' as it was.
            If ChangePropertyValue(Of Guid?)(ItemModel.Bursary1, value, "Bursary1") Then
                RaisePropertyChanged("Bursary1")
                RaisePropertyChanged("Bursary1_Visible")
                RaisePropertyChanged("Bursary1_Bursary1LK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Bursary1", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("Bursary1", Result) Then
                ' The default caption adds a space before the digit, while the key does not.
                Result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary1")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Bursary1_ToolTip", "Enter Bursary 1")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Bursary1Amt "
    ''' <summary>
    ''' Property supporting UI mapping of Bursary 1 Amt
    ''' </summary>
    Public Overrides Property Bursary1Amt() As Decimal
        Get
            Const Method As String = "Bursary1Amt.Get"
            ' Designer mode shows an amount of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' A Decimal cannot be empty, so the model's value, zero included, is returned as
                ' it stands.
                Return ItemModel.Bursary1Amt
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)("Bursary1Amt")
            End If
            ' Nothing converted to Decimal is 0, so with no model and no lookup the amount reads
            ' as zero, the same as a genuine zero amount.
            Return Nothing
        End Get
        Set(value As Decimal)
            Const Method As String = "Bursary1Amt.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary1Amt
            ' Example: changing 0 to 150.50 raises Bursary1Amt and Bursary1Amt_Formatted, then
            ' passes 0 to PropertyModified as the old value.
            If ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                RaisePropertyChanged("Bursary1Amt")
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Decimal)("Bursary1Amt", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("Bursary1Amt", Result) Then
                Result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary1Amt")
            If result = "" Then
                ' The tooltip key is Bursary1Amt_ToolTip, and its English default is Enter Bursary
                ' 1 Amt.
                result = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Bursary2 "
    ''' <summary>
    ''' Property supporting UI mapping of Bursary 2
    ''' </summary>
    Public Overrides Property Bursary2() As Guid?
        Get
            Const Method As String = "Bursary2.Get"
            ' Placeholder Guid in designer mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary2.HasValue Then
                    Return ItemModel.Bursary2
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Guid?)("Bursary2")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "Bursary2.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary2
            ' Mirrors Bursary1 with its own notification names. The two bursary slots share no
            ' state in this class, so each keeps its own key and amount.
            If ChangePropertyValue(Of Guid?)(ItemModel.Bursary2, value, "Bursary2") Then
                RaisePropertyChanged("Bursary2")
                RaisePropertyChanged("Bursary2_Visible")
                RaisePropertyChanged("Bursary2_Bursary2LK")
            End If
            ' The model is flagged even when the same bursary was reselected.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Bursary2", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("Bursary2", Result) Then
                Result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary2")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Bursary2_ToolTip", "Enter Bursary 2")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Bursary2Amt "
    ''' <summary>
    ''' Property supporting UI mapping of Bursary 2 Amt
    ''' </summary>
    Public Overrides Property Bursary2Amt() As Decimal
        Get
            Const Method As String = "Bursary2Amt.Get"
            ' Designer mode shows an amount of 1, as for the first bursary amount.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)("Bursary2Amt")
            End If
            ' With no model and no lookup the amount reads as 0.
            Return Nothing
        End Get
        Set(value As Decimal)
            Const Method As String = "Bursary2Amt.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary2Amt
            ' Refreshes only this amount and its formatted text; Bursary2 is not notified.
            If ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The old amount is passed even when it equals the new one, since this call sits
            ' outside the change test.
            Me.PropertyModified(Of Decimal)("Bursary2Amt", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2Amt_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("Bursary2Amt", Result) Then
                Result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2Amt_ToolTip() As String
        Get
            Dim result As String = UserDefinedToolTip("Bursary2Amt")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

#End Region

    '*********************************************************************************************'
#Region " Debtor "
    ''' <summary>
    ''' Property supporting UI mapping of Debtor
    ''' </summary>
    Public Overrides Property Debtor() As Guid?
        Get
            Const Method As String = "Debtor.Get"
            ' Placeholder Guid in designer mode, like the other key fields of the hire record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                End If
                Return Nothing
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The fallback lookup is keyed by the text Debtor.
                Return LKHireViewModel.GetValue(Of Guid?)("Debtor")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            Const Method As String = "Debtor.Set"
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Debtor
            ' Debtor_DebtorLK is refreshed with the key, so a bound debtor description follows the
            ' new selection.
            If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_Visible")
                RaisePropertyChanged("Debtor_DebtorLK")
            End If
            ' Same unconditional bookkeeping as every other setter in this class.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            Me.PropertyModified(Of Guid?)("Debtor", oldValue)
        End Set
    End Property

    ''' <summary>
    ''' Translatable text for Label
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Label() As String
        Get
            Dim Result = "" 'Deliberately not translateable
            If Not UserGetLabelDsc("Debtor", Result) Then
                ' The key and the default caption are both Debtor.
                Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Translatable text for ToolTip
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_ToolTip() As String
        Get
            ' An empty or missing user tooltip falls back to the translated Debtor_ToolTip text.
            Dim result As String = UserDefinedToolTip("Debtor")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return result
        End Get
    End Property

#End Region


End Class
