' Wraps an audition applicant record for data binding, exposing each field as a property together
' with its label, visibility, tooltip and, for some fields, display-formatted text. Getters read
' from the typed ItemModel when one is set, and otherwise read from LKAuditionApplicantViewModel
' by field name, so a view model with no item model ignores every assignment. Setters write
' through ChangePropertyValue and raise change notifications for the field and the properties
' derived from it. They then flag the model, the view model and, when attached, the parent
' collection as modified before recording the old value through PropertyModified. Labels,
' visibility, tooltips and formatted text each consult a user hook first and use built-in
' behaviour only when that hook declines.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Public Partial Class AuditionApplicantViewModel


    ''' <summary>
    ''' Typed view over ItemModelBase; both names refer to the same stored model, so assigning
    ''' either one switches the source that every field getter and setter below uses.
    ''' </summary>
    Public Property ItemModel As AuditionApplicantModel
        Get
            Return ItemModelBase
        End Get
        Set(value As AuditionApplicantModel)
            ItemModelBase = value
        End Set
    End Property

    Public Overrides Property AdditionalInformationForm As Guid?
        Get
            ' In design mode a fixed Guid is returned before any model access, so a designer can
            ' render the property with no ItemModel or lookup source present.
            If BootStrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The item model takes precedence; only when none is set is the value fetched by name
            ' from LKAuditionApplicantViewModel, and with neither available the result is Nothing.
            If ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm.HasValue Then
                    Return ItemModel.AdditionalInformationForm
                Else
                    Return Nothing
                End If
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' The key passed is the field name as a string, so renaming the field also means
                ' renaming this key.
                Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an item model the assignment is ignored entirely, including all the modified
            ' flags.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                ' ChangePropertyValue decides whether the stored value differs; only then are
                ' notifications raised, including for _Visible and _TortenixFormLK because both
                ' derive from this value.
                If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If

                ' Marking and flagging sit outside the change check, so assigning the same value
                ' again still marks the model, the view model and an attached collection as
                ' modified and still calls PropertyModified.
                ItemModel.MarkAsModified()

                ' ParentCollection is dereferenced only when Attached is True.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' oldValue was read before ChangePropertyValue ran, so PropertyModified receives
                ' the value from before this assignment.
                PropertyModified("AdditionalInformationForm", oldValue, True)
            End If

        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim Val As String = ""

            ' UserGetLabelDsc fills Val by reference and returns True when a user-defined label
            ' exists; otherwise the label comes from XperiosLanguage, with the field name as the
            ' key and the English text as the default.
            If Not UserGetLabelDsc("AdditionalInformationForm", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Else
                Return Val
            End If

        End Get
    End Property

    ''' <summary>
    ''' Presents the optional form link as a checkbox that is checked exactly when
    ''' AdditionalInformationForm holds a value.
    ''' </summary>
    Public Overrides Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change, so PropertyModified reports the checkbox state from
            ' before this set.
            Dim OldValue As Boolean = AdditionalInformationForm_IsChecked
            ' Unchecking clears the form. Checking picks the first available Tortenix form. With
            ' none available a message is shown and the form stays Nothing, so the getter still
            ' reports False.
            If value = False Then
                AdditionalInformationForm = Nothing
            Else
                ' Checking needs at least one Tortenix form to choose from. The first in the list
                ' becomes the default selection.
                If AvailableTortenixFormLK.Count = 0 Then
                    ' The message title is built from the label property, so it follows any
                    ' user-defined label.
                    BaseViewModel.DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' Reached only when the list has at least one entry, so index 0 exists.
                    AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK.Item(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If

            ' Raised on every path, including the one where no form exists; a bound checkbox then
            ' re-reads the getter and shows False again instead of keeping the user's tick.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", OldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field hidden or shown;
            ' ProcessApplication defers to the rule below, and any other result hides the field.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    ' In insert mode the field appears only once a form is chosen; in every other
                    ' view mode it is shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        If Not AdditionalInformationForm.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            ' UserDefinedToolTip supplies the text, and the string is returned unchanged.
            Dim Val As String = UserDefinedToolTip("AdditionalInformationForm")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property


    ''' <summary>
    ''' Display text for the XML field: a user formatter wins when UserGetFormattedValue returns
    ''' True, and otherwise the raw XML goes through CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim Val As String = ""

            If Not UserGetFormattedValue("AdditionalInformationXML", Val) Then
                Return CoreFunctions.FormatXMLContent(AdditionalInformationXML)
            Else
                Return Val
            End If

        End Get
    End Property


    Public Overrides Property AdditionalInformationXML As String
        Get
            ' Design mode returns a literal containing the field name, so the designer shows which
            ' property is bound.
            If BootStrapper.IsDesignMode Then Return ("(AdditionalInformationXML Value)")
            If ItemModel IsNot Nothing Then
                Return ItemModel.AdditionalInformationXML
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected before any work is done, so this field cannot be set to Nothing
            ' through the view model; an empty string is accepted and stored.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then

                Dim oldValue As String = ItemModel.AdditionalInformationXML
                ' A change also alters the formatted text, so it gets a second notification.
                If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    RaisePropertyChanged("AdditionalInformationXML")
                    RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AdditionalInformationXML", oldValue, True)
            End If

        End Set
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim Val As String = ""

            ' Same lookup order as the other labels: the user-defined description first, then the
            ' language string with its English default.
            If Not UserGetLabelDsc("AdditionalInformationXML", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Else
                Return Val
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        ' The VB = operator treats Nothing and an empty string as equal, so in
                        ' insert mode the field stays hidden whether the XML is Nothing or empty.
                        If AdditionalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            Dim Val As String = UserDefinedToolTip("AdditionalInformationXML")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property


    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim Val As String = ""

            If Not UserGetFormattedValue("ApplicationDateTime", Val) Then
                ' With no user formatter the date uses a two-digit day, an abbreviated month name
                ' and a two-digit year in the current UI culture; the fifth of March under an
                ' English UI culture begins with 05-Mar-.
                Return (String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime))
            Else
                Return Val
            End If

        End Get
    End Property


    Public Overrides Property ApplicationDateTime As Date
        Get
            ' The string literal is converted to Date implicitly, giving the designer a fixed date
            ' to show.
            If BootStrapper.IsDesignMode Then Return ("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationDateTime
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Date)("ApplicationDateTime")
            Else
                ' Nothing for a Date is the type's default value, which is the same value the
                ' visibility rule below treats as unset.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' Date is a value type, so unlike the string setters there is no Nothing guard and
            ' every value reaches ChangePropertyValue.
            If ItemModel IsNot Nothing Then

                Dim oldValue As Date = ItemModel.ApplicationDateTime
                If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ApplicationDateTime", oldValue, True)
            End If

        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim Val As String = ""

            If Not UserGetLabelDsc("ApplicationDateTime", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Else
                Return Val
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        ' Comparing a Date with Nothing tests for the type's default value, so in
                        ' insert mode the field stays hidden until a real date is assigned.
                        If ApplicationDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            Dim Val As String = UserDefinedToolTip("ApplicationDateTime")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property


    Public Overrides Property ApplicationRef As String
        Get
            If BootStrapper.IsDesignMode Then Return ("(ApplicationRef Value)")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("ApplicationRef")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the XML fields, a Nothing assignment is dropped here without marking
            ' anything modified.
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then

                Dim oldValue As String = ItemModel.ApplicationRef
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    RaisePropertyChanged("ApplicationRef")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ApplicationRef", oldValue, True)
            End If

        End Set
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Label As String
        Get
            Dim Val As String = ""

            If Not UserGetLabelDsc("ApplicationRef", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Else
                Return Val
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        ' Nothing and an empty string both count as no reference, which keeps the
                        ' field hidden in insert mode until text is entered.
                        If ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim Val As String = UserDefinedToolTip("ApplicationRef")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property

    '-----------------------------------------------
    '----- Class Member: AuditionApplicant.Audition
    '-----------------------------------------------
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public Property Audition As Guid
        Get
            If BootStrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' The model stores Audition as nullable; GetValueOrDefault turns a missing value
                ' into the Guid default, so this property cannot tell an unset key from a default
                ' one.
                Return ItemModel.Audition.GetValueOrDefault()
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of Guid)("Audition")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then

                ' The old value uses the same conversion, so PropertyModified receives the Guid
                ' default rather than Nothing when the model was unset.
                Dim oldValue As Guid = ItemModel.Audition.GetValueOrDefault()
                ' The Guid is widened to the model's nullable type, so after any assignment here
                ' the model holds a value.
                If ChangePropertyValue(ItemModel.Audition, value, "Audition") Then
                    RaisePropertyChanged("Audition")
                    ' Audition_AuditionLK derives from this key, so it is refreshed whenever the
                    ' key changes.
                    RaisePropertyChanged("Audition_AuditionLK")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Audition", oldValue, True)
            End If

        End Set

    End Property


    Public ReadOnly Property Audition_Label As String
        Get
            Dim Val As String = ""

            If Not UserGetLabelDsc("Audition", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Audition", "Audition")
            Else
                Return Val
            End If

        End Get
    End Property


    Public ReadOnly Property Audition_Visible As Boolean
        Get

            ' Unlike the optional fields, under ProcessApplication the audition key is shown both
            ' in insert mode and in every other mode; only the user hook can hide it.
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            Dim Val As String = UserDefinedToolTip("Audition")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property

    '---------------------------------------------------------
    '----- Class Member: AuditionApplicant.AuditionApplicant
    '---------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "AuditionApplicant")>
    Public Property AuditionApplicant As Guid
        Get
            ' Same design-mode shortcut as Audition, returning before any model is read.
            If BootStrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionApplicant
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                ' The lookup source is read under "ID", not under the property name, so this
                ' fallback uses a different key from the item-model path.
                Return LKAuditionApplicantViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then

                Dim oldValue As Guid = ItemModel.AuditionApplicant
                If ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
                    RaisePropertyChanged("AuditionApplicant")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AuditionApplicant", oldValue, True)
            End If

        End Set

    End Property


    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim Val As String = ""

            If Not UserGetLabelDsc("AuditionApplicant", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Else
                Return Val
            End If

        End Get
    End Property


    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get

            ' As with Audition, ProcessApplication shows this field in every view mode.
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ToolTip As String
        Get
            Dim Val As String = UserDefinedToolTip("AuditionApplicant")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property


    Public ReadOnly Property AuditionResultXML_Formatted As String
        Get
            Dim Val As String = ""

            If Not UserGetFormattedValue("AuditionResultXML", Val) Then
                ' Uses the same XML formatter as the additional information field.
                Return CoreFunctions.FormatXMLContent(AuditionResultXML)
            Else
                Return Val
            End If

        End Get
    End Property


    ''' <summary>
    ''' The VSEditor attribute ties the property to the AuditionResultXML column of
    ''' tblAuditionApplicant and carries a MaxLength of 10000; the setter itself does not check
    ''' length.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AuditionResultXML", MaxLength:=10000)>
    Public Property AuditionResultXML As String
        Get
            If BootStrapper.IsDesignMode Then Return ("(AuditionResultXML Value)")
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionResultXML
            ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                Return LKAuditionApplicantViewModel.GetValue(Of String)("AuditionResultXML")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property

            If ItemModel IsNot Nothing Then

                Dim oldValue As String = ItemModel.AuditionResultXML
                ' The formatted text depends on this value, so both notifications are raised after
                ' a change.
                If ChangePropertyValue(ItemModel.AuditionResultXML, value, "AuditionResultXML") Then
                    RaisePropertyChanged("AuditionResultXML")
                    RaisePropertyChanged("AuditionResultXML_Formatted")
                End If

                ItemModel.MarkAsModified()

                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("AuditionResultXML", oldValue, True)
            End If

        End Set

    End Property


    Public ReadOnly Property AuditionResultXML_Label As String
        Get
            Dim Val As String = ""

            If Not UserGetLabelDsc("AuditionResultXML", Val) Then
                Return Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AuditionResultXML", "Audition Result XML")
            Else
                Return Val
            End If

        End Get
    End Property


    Public ReadOnly Property AuditionResultXML_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("AuditionResultXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisibility_ProcessApplication
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InsertItem Then
                        ' Nothing and an empty string both keep the result hidden in insert mode
                        ' until some XML is present.
                        If AuditionResultXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionResultXML_ToolTip As String
        Get
            ' Tooltip text comes only from UserDefinedToolTip; there is no language fallback as
            ' there is for labels.
            Dim Val As String = UserDefinedToolTip("AuditionResultXML")
            If Val = "" Then Val = ""
            Return Val
        End Get
    End Property

End Class
