' Binds one audition evidence record to the view. Each field property reads the loaded
' AuditionEvidenceModel first and the row from LKViewModel second. Edits go only into the model,
' and each edit flags the model, the item and, for an attached item, the parent collection as
' modified. Every field has Label, Visible and ToolTip companions, plus Formatted ones for dates,
' amounts and status; each asks a user-code hook first and then falls back to language strings and
' Display-mode empty tests. The read-only AuditionApplicant_* properties read a separate applicant
' lookup that stays empty until EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync succeeds.
' MediaTypeNo classifies the evidence and drives the icon, tooltip, URI and open-command paths,
' while GetItemAsync and SaveDataAsync load the record and save it through hooks, the server proxy
' and a sync update of the lookup copy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Item view model for one tblAuditionEvidence row. Field values come from ItemModel once it is
''' loaded, and otherwise from the LK lookup row; edits are kept only in ItemModel. Applicant
''' details come from a separate lookup that is loaded on demand.
''' </summary>
Public Class AuditionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Applicant lookup cache; it is Nothing until loaded.
    ''' </summary>
    Private m_AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
    ''' <summary>
    ''' Secure storage link, fetched once; YouTube links are never stored here.
    ''' </summary>
    Private m_URI As String

#Region " Properties "

    ''' <summary>
    ''' Typed view of ParentListCollection, used by the setters, RootViewModel, GetItemAsync and the
    ''' constructor. A standalone item built with Nothing as its collection makes this return
    ''' Nothing. RootViewModel and GetItemAsync test for that case. The setters and the constructor
    ''' instead rely on Attached being False for such an item, since they reach the collection only
    ''' when Attached is set.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As AuditionEvidenceViewModelCollection
        Get
            ' CType throws if the parent list is another collection type, and gives Nothing for a
            ' standalone item.
            Return CType(ParentListCollection, AuditionEvidenceViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase: the getter and the setter use the same base slot, so assigning
    ''' here is the same as assigning ItemModelBase. Because the property Shadows the base member of
    ''' the same name, code that holds this item as its base type reads the base version, not this
    ''' typed one.
    ''' </summary>
    Public Shadows Property ItemModel() As AuditionEvidenceModel
        Get
            ' CType throws if ItemModelBase holds a model of another type.
            Return CType(ItemModelBase, AuditionEvidenceModel)
        End Get
        Set(value As AuditionEvidenceModel)
            ' Replacing the model changes the source that every field getter reads first, so all
            ' fields switch to the new record together.
            ItemModelBase = value
        End Set
    End Property

#Region " ViewModel Properties "

#Region " ViewModel Field Properties "

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionEvidence", "AuditionApplicant")>
    Public Property AuditionApplicant() As Guid
        Get
            ' At design time a fixed sample value is returned, so the designer never reaches the
            ' model or the lookup.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The loaded model wins. Without one the value comes from the lookup row, and with
            ' neither the property returns the default of its type.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionApplicant
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    ' The lookup column is named by a string literal, so renaming that column in
                    ' the lookup row needs a matching change here; NameOf cannot check it, unlike
                    ' the names passed to the events below.
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of Guid)("AuditionApplicant"), Guid)
                End If
                ' Nothing converts to the default Guid, so a caller reading this property cannot
                ' tell an item with neither model nor lookup from one whose stored key is the
                ' default value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' All field setters share this pattern, and without a model the value is dropped
            ' silently. The old value is captured before the change so that PropertyModified
            ' receives it.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid = ItemModel.AuditionApplicant
                ' Change events fire only when ChangePropertyValue reports a change. The model,
                ' collection and item are marked modified even when the same value is set again.
                If Me.ChangePropertyValue(ItemModel.AuditionApplicant, value, NameOf(AuditionApplicant)) Then
                    RaisePropertyChanged(NameOf(AuditionApplicant))
                    ' The linked applicant properties read through the lookup, so bindings on it
                    ' are told to refresh when the key changes.
                    RaisePropertyChanged(NameOf(AuditionApplicant_AuditionApplicantLK))
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item marks its collection; a detached item is marked alone. An
                ' attached item therefore needs a ParentCollection here.
                If Attached Then ParentCollection.Modified = True
                ' The item flag set here is the one GetItemAsync clears after a load and
                ' SaveDataAsync clears after a successful after-update hook. It is set on every
                ' assignment, whether or not the value changed.
                Modified = True
                ' PropertyModified runs last, after the model, collection and item have been
                ' flagged. Anything it triggers therefore already sees the new value in the model
                ' and the item marked modified. It is called even when ChangePropertyValue
                ' reported no change, with the old value equal to the new one.
                Me.PropertyModified(NameOf(AuditionApplicant), CurrentValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for the AuditionApplicant field, worked out again on each read. A change in user
    ''' code or in the language table therefore shows the next time the binding reads it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Label() As String
        Get
            ' Starts empty, so if UserGetLabelDsc reports an override without filling in any text,
            ' the caption shown is empty rather than Nothing.
            Dim LabelDsc As String = ""
            ' User code may supply the label through LabelDsc. Otherwise the language string keyed
            ' by the property name is used, with the English text as the default.
            If Not UserGetLabelDsc(NameOf(AuditionApplicant), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant), "Audition Applicant")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Consulted for the AuditionApplicant field. The answer depends on user code first and on
    ''' ViewMode second, and never on the loaded key itself.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get
            ' Visibility rule shared by every field. User code can force Hide or Show. When it
            ' leaves the field unspecified, Display mode may hide an empty value and every other
            ' mode shows the field. Any other result hides it.
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so this key field always shows unless user code
                    ' hides it.
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Prompt shown over the AuditionApplicant input. Its English default, "Enter Audition
    ''' Applicant", is used when the language table has no entry under the "_ToolTip" key.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ToolTip() As String
        Get
            ' User code is asked on every read. A Nothing result compares equal to "" in VB, so it
            ' also falls back to the language string below.
            Dim ToolTip As String = UserDefinedToolTip(NameOf(AuditionApplicant))
            ' An empty user tooltip falls back to the language key "<property>_ToolTip".
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(AuditionApplicant)}_ToolTip", "Enter Audition Applicant")
            Return ToolTip
        End Get
    End Property


    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionEvidence", "AuditionEvidence")>
    Public Property AuditionEvidence() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' AuditionEvidence is the record's own key. The parameterless GetItemAsync reloads by
            ' it, GetSecureURIAsync names the stored file with it, and UpdateLKDataAsync sends it
            ' alone when the record was deleted.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionEvidence
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    ' The lookup row holds this key under the column "ID", not "AuditionEvidence".
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of Guid)("ID"), Guid)
                End If
                ' With no model and no lookup the default Guid comes back, and a later
                ' parameterless GetItemAsync would then request that ID from the server.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid = ItemModel.AuditionEvidence
                ' Only this property's own change is raised. Unlike the AuditionApplicant setter,
                ' no lookup-backed property depends on this key, so nothing else is refreshed
                ' here.
                If Me.ChangePropertyValue(ItemModel.AuditionEvidence, value, NameOf(AuditionEvidence)) Then RaisePropertyChanged(NameOf(AuditionEvidence))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(AuditionEvidence), CurrentValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The English default "Audition Evidence" is the same text AuditionEvidenceDsc_Label uses. The
    ''' two captions therefore match unless the language table or user code gives their two keys
    ''' different texts.
    ''' </summary>
    Public ReadOnly Property AuditionEvidence_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionEvidence), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString(NameOf(AuditionEvidence), "Audition Evidence")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as AuditionApplicant_Visible. This key has no empty test, so an
    ''' unspecified result from user code shows the field in every view mode, Display included.
    ''' </summary>
    Public ReadOnly Property AuditionEvidence_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionEvidence))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Default prompt "Enter Audition Evidence" under the key "AuditionEvidence_ToolTip".
    ''' AuditionEvidenceDsc_ToolTip has the same default text under its own key, so translators can
    ''' separate the two.
    ''' </summary>
    Public ReadOnly Property AuditionEvidence_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(AuditionEvidence))
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(AuditionEvidence)}_ToolTip", "Enter Audition Evidence")
            Return ToolTip
        End Get
    End Property


    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionEvidence", "AuditionEvidenceDsc", MaxLength:=255)>
    Public Property AuditionEvidenceDsc() As String
        Get
            ' The placeholder text is non-empty, so in a designer preview the Display-mode empty
            ' test in AuditionEvidenceDsc_Visible passes and the field shows.
            If IsDesignMode Then
                Return "(AuditionEvidenceDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionEvidenceDsc
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    ' The description column is read under its own name, unlike the record key,
                    ' which the lookup row stores as "ID".
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of String)("AuditionEvidenceDsc"), String)
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so a binding that yields Nothing keeps the old text, while an
            ' empty string is stored.
            If value Is Nothing Then Exit Property
            ' The lookup row is never written by this setter. With no model loaded, the getter
            ' therefore keeps returning the lookup's description after any set.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.AuditionEvidenceDsc
                If Me.ChangePropertyValue(ItemModel.AuditionEvidenceDsc, value, NameOf(AuditionEvidenceDsc)) Then RaisePropertyChanged(NameOf(AuditionEvidenceDsc))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(AuditionEvidenceDsc), CurrentValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption default repeats the AuditionEvidence key's caption; only the language key
    ''' "AuditionEvidenceDsc" tells them apart.
    ''' </summary>
    Public ReadOnly Property AuditionEvidenceDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionEvidenceDsc), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString(NameOf(AuditionEvidenceDsc), "Audition Evidence")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionEvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionEvidenceDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' In Display mode an empty description is hidden; VB's = "" also matches
                        ' Nothing.
                        If AuditionEvidenceDsc = "" Then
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

    ''' <summary>
    ''' Prompt default "Enter Audition Evidence", looked up under "AuditionEvidenceDsc_ToolTip".
    ''' </summary>
    Public ReadOnly Property AuditionEvidenceDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(AuditionEvidenceDsc))
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(AuditionEvidenceDsc)}_ToolTip", "Enter Audition Evidence")
            Return ToolTip
        End Get
    End Property


    '--------------------------------------------------------------------------------------------
    Public ReadOnly Property DateEvidenceProvided_Formatted() As String
        Get
            ' Re-read whenever the DateEvidenceProvided setter raises its change, so any
            ' UserGetFormattedValue override is fetched again after each edit of the date.
            Dim FormattedValueOverride As String = ""
            ' Unlike the nullable dates further down, there is no empty test here. An unset date,
            ' read as Date.MinValue, is therefore formatted as well; under en-US that gives
            ' "01-Jan-01".
            If Not UserGetFormattedValue(NameOf(DateEvidenceProvided), FormattedValueOverride) Then
                ' Uses the UI culture, so the month abbreviation follows the interface language.
                ' The pattern gives the day as two digits, the abbreviated month name and a
                ' two-digit year.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            End If
            Return FormattedValueOverride
        End Get
    End Property
    <VSEditor("tblAuditionEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided() As Date
        Get
            If IsDesignMode Then
                ' CDate parses this literal with the rules of the current culture at the moment
                ' the designer reads the property.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                ' The stored value is returned with any time part it has; only the Formatted
                ' companion drops the time through its dd-MMM-yy pattern.
                Return ItemModel.DateEvidenceProvided
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of Date)("DateEvidenceProvided"), Date)
                End If
                ' Nothing as a Date is Date.MinValue, which DateEvidenceProvided_Visible treats as
                ' no date.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Date = ItemModel.DateEvidenceProvided
                If Me.ChangePropertyValue(ItemModel.DateEvidenceProvided, value, NameOf(DateEvidenceProvided)) Then
                    RaisePropertyChanged(NameOf(DateEvidenceProvided))
                    ' The formatted text depends on the date, so its binding is refreshed too.
                    RaisePropertyChanged(NameOf(DateEvidenceProvided_Formatted))
                End If
                ' The model is flagged even when the same date is assigned again, so a rebind that
                ' writes the unchanged value still marks the record for saving.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(DateEvidenceProvided), CurrentValue)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption "Date Evidence Provided" by default, looked up under the property name as with the
    ''' other fields of this record.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DateEvidenceProvided), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString(NameOf(DateEvidenceProvided), "Date Evidence Provided")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In Display mode a date equal to Date.MinValue is hidden. An item whose model and lookup both
    ''' lack the date therefore shows no date row there, while edit modes still show the input.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DateEvidenceProvided))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' A date that was never set reads as Date.MinValue, so it is hidden in
                        ' Display mode.
                        If DateEvidenceProvided = Date.MinValue Then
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

    ''' <summary>
    ''' Prompt default "Enter Date Evidence Provided", under the key built from the property name
    ''' plus "_ToolTip".
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DateEvidenceProvided))
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(DateEvidenceProvided)}_ToolTip", "Enter Date Evidence Provided")
            Return ToolTip
        End Get
    End Property


    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension() As String
        Get
            If IsDesignMode Then
                Return "(FileExtension Value)"
            End If
            If ItemModel IsNot Nothing Then
                ' MediaTypeNo and the URI logic do not read FileExtension; classification rests on
                ' MediaType and LinkURL only. An edited extension therefore changes neither the
                ' icon nor the way the evidence is opened.
                Return ItemModel.FileExtension
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of String)("FileExtension"), String)
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other text setters, Nothing is ignored, so the extension can be cleared
            ' only by assigning an empty string.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.FileExtension
                ' The change test and the raised event both use NameOf(FileExtension), so renaming
                ' the property keeps the raised name in step with the binding path.
                If Me.ChangePropertyValue(ItemModel.FileExtension, value, NameOf(FileExtension)) Then RaisePropertyChanged(NameOf(FileExtension))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(FileExtension), CurrentValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption "File Extension" by default, under the key "FileExtension".
    ''' </summary>
    Public ReadOnly Property FileExtension_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(FileExtension), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString(NameOf(FileExtension), "File Extension")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FileExtension))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' An empty or Nothing extension hides the field in Display mode, including
                        ' a stored empty string set through the setter.
                        If FileExtension = "" Then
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

    Public ReadOnly Property FileExtension_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(FileExtension))
            ' Prompt default "Enter File Extension" when neither user code nor the language table
            ' gives one.
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(FileExtension)}_ToolTip", "Enter File Extension")
            Return ToolTip
        End Get
    End Property


    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL() As String
        Get
            If IsDesignMode Then
                Return "(LinkURL Value)"
            End If
            If ItemModel IsNot Nothing Then
                ' LinkURL feeds three places: the last test in MediaTypeNo, GetYoutubeURI, and the
                ' OpenAttachment command, where any non-empty value takes the web path and skips
                ' storage.
                Return ItemModel.LinkURL
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of String)("LinkURL"), String)
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, but an empty string is stored. Storing "" switches the next
            ' OpenAttachment command to the stored-file path.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.LinkURL
                If Me.ChangePropertyValue(ItemModel.LinkURL, value, NameOf(LinkURL)) Then RaisePropertyChanged(NameOf(LinkURL))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(LinkURL), CurrentValue)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkURL_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(LinkURL), LabelDsc) Then
                ' Caption "Link URL" by default, under the key "LinkURL".
                Return XperiosLanguage.GetLanguageString(NameOf(LinkURL), "Link URL")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LinkURL))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' A Nothing or empty link hides the field in Display mode. Any other text,
                        ' whether a valid address or not, shows it.
                        If LinkURL = "" Then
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

    Public ReadOnly Property LinkURL_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(LinkURL))
            ' Prompt default "Enter Link URL" under "LinkURL_ToolTip".
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(LinkURL)}_ToolTip", "Enter Link URL")
            Return ToolTip
        End Get
    End Property


    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType() As String
        Get
            If IsDesignMode Then
                Return "(MediaType Value)"
            End If
            If ItemModel IsNot Nothing Then
                ' MediaType is the main input to MediaTypeNo. EvidenceIconPath,
                ' OpenAttachmentIconPath, OpenAttachment_ToolTip and URI all read MediaTypeNo, so
                ' this text decides how the evidence is shown and opened.
                Return ItemModel.MediaType
            Else
                If Me.LKAuditionEvidenceViewModel IsNot Nothing Then
                    Return CType(Me.LKAuditionEvidenceViewModel.GetValue(Of String)("MediaType"), String)
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.MediaType
                ' Only the MediaType name is raised here, not the names of the properties derived
                ' from it through MediaTypeNo.
                If Me.ChangePropertyValue(ItemModel.MediaType, value, NameOf(MediaType)) Then RaisePropertyChanged(NameOf(MediaType))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(NameOf(MediaType), CurrentValue)
            End If
        End Set
    End Property

    Public ReadOnly Property MediaType_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(MediaType), LabelDsc) Then
                ' Caption "Media Type" by default, under the key "MediaType".
                Return XperiosLanguage.GetLanguageString(NameOf(MediaType), "Media Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(MediaType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' Display mode hides an empty or Nothing media type. In that state
                        ' MediaTypeNo can match only through the link test.
                        If MediaType = "" Then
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

    Public ReadOnly Property MediaType_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(MediaType))
            ' Prompt default "Enter Media Type" under "MediaType_ToolTip".
            If ToolTip = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(MediaType)}_ToolTip", "Enter Media Type")
            Return ToolTip
        End Get
    End Property


#End Region

#Region " ViewModel Lookup Properties "

    ''' <summary>
    ''' Typed view of the base LKViewModel; it is Nothing when no lookup was given or created.
    ''' </summary>
    Public ReadOnly Property LKAuditionEvidenceViewModel() As LKAuditionEvidenceViewModel
        Get
            ' CType throws if LKViewModel holds another lookup type. InitLookupViewModel installs
            ' an LKAuditionEvidenceViewModel, so the cast holds once it has run.
            Return CType(LKViewModel, LKAuditionEvidenceViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A standalone item has no root.
            If ParentCollection Is Nothing Then Return Nothing
            ' Delegates to the collection, so all items of one collection report that collection's
            ' root.
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#End Region

#End Region

    ''' <summary>
    ''' ParentCollection may be Nothing only when Attach is False, because an attached item adds
    ''' itself to the collection's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As AuditionEvidenceViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' The base is built first with no arguments. The parent, model, lookup and flags are set
        ' afterwards, and InitialiseViewModel at the end is the first point where all of them are
        ' present.
        MyBase.New()
        ' ParentListCollection is the untyped slot that ParentCollection casts back. A collection
        ' of another type is accepted here, and the later cast is what throws.
        Me.ParentListCollection = ParentCollection
        ' The ?. operator keeps a standalone item from throwing here.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' The model is stored untyped, so a model of the wrong type makes the first read of
        ' ItemModel throw rather than this line. Nothing is allowed and makes the getters fall
        ' back to the lookup row.
        ItemModelBase = ItemModel
        ' Nothing is allowed here. Until a model or a lookup row is present, the field getters
        ' return the defaults of their types.
        Me.LKViewModel = LKViewModel
        ' Attached drives both the VmList add below and whether the setters mark the collection
        ' modified, so it must not be True with a Nothing collection.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Each construction with Attach adds one entry, so building two view models for one
            ' model adds two entries. The add happens before InitialiseViewModel, so the item is
            ' already listed while it initialises.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "AuditionEvidences"
        ' Runs last, so base initialisation sees the parent, model, lookup, flags and ItemTypeDsc
        ' already set.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Gives the item an empty lookup row, so the lookup fallbacks in the getters have an object to
    ''' read.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As New LKAuditionEvidenceViewModel
        ' The row model is created blank, so each GetValue fallback reads an unfilled row rather
        ' than failing on a missing lookup.
        LKVM.LKAuditionEvidenceModel = New LKAuditionEvidenceModel
        ' Assigned through LKViewModel, the slot that LKAuditionEvidenceViewModel casts back to
        ' this type.
        LKViewModel = LKVM
    End Sub

#Region " Linked Table Data Properties "


#Region " Auto Gen Properties "

#Region " tblAuditionApplicant "

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Until EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync has loaded the lookup,
            ' every linked property returns the default of its type.
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' The value comes only from the applicant lookup. This class has no setter for it, so
            ' it cannot be edited through this item.
            Return AuditionApplicant_AuditionApplicantLK.Audition
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Audition_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Audition), LabelDsc) Then
                ' The language key is the bare column name, not the property name used for the
                ' user override, so the translation is looked up under the column name.
                Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Audition))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' Non-nullable keys have no empty test, so this field shows even before
                        ' the lookup loads.
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' A lookup whose PupilID has no value returns no value here. To the Visible rule, a
            ' loaded lookup without a pupil therefore looks the same as an unloaded one.
            Return AuditionApplicant_AuditionApplicantLK.PupilID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PupilID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_PupilID), LabelDsc) Then
                ' The label key is "PupilID" with the default "Pupil ID", while the user override
                ' is asked for under "AuditionApplicant_PupilID".
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_PupilID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' Nullable links are hidden in Display mode when empty, including while
                        ' the lookup is not loaded.
                        If AuditionApplicant_PupilID Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable like PupilID. No value, whether before loading or because the loaded row
            ' has none, hides the field in Display mode.
            Return AuditionApplicant_AuditionApplicantLK.Debtor
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Debtor_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Debtor), LabelDsc) Then
                ' The key and the default are both "Debtor", so without a translation the caption
                ' is the column name itself.
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Debtor))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_Debtor Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' The nullable Guid is taken from the lookup as it stands. No value hides the field in
            ' Display mode, and the edit modes still show it.
            Return AuditionApplicant_AuditionApplicantLK.Booker
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Booker), LabelDsc) Then
                ' Key "Booker" with the same text as its default caption.
                Return XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Booker))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_Booker Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable like the other linked keys. A loaded lookup with no value here behaves
            ' exactly like an unloaded one.
            Return AuditionApplicant_AuditionApplicantLK.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_InvoiceTransID), LabelDsc) Then
                ' Default caption "Invoice Trans ID" under the key "InvoiceTransID".
                Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_InvoiceTransID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_InvoiceTransID Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property AuditionApplicant_Status() As String
        Get
            If IsDesignMode Then
                ' The design-time code "A" is one that AuditionApplicant_Status_Formatted maps, so
                ' a designer preview of the formatted status shows "Active".
                Return "A"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' The single-letter code is returned as stored; AuditionApplicant_Status_Formatted
            ' turns it into display text.
            Return AuditionApplicant_AuditionApplicantLK.Status
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_Status), FormattedValueOverride) Then
                ' Maps the single-letter status code to display text; these texts are returned as
                ' written, not through language strings.
                Select Case AuditionApplicant_Status
                    ' VB string comparison treats Nothing and "" as equal, so both give "".
                    Case Nothing

                        Return ""
                    Case Is = "A"
                        ' For example, a status of "A" gives "Active". A value such as "X", which
                        ' is not listed, falls through to Case Else.
                        Return "Active"
                    Case Is = "C"
                        Return "Cancelled"
                    Case Is = "E"
                        Return "Transferred to Event"
                    Case Is = "G"
                        Return "Transferred to Group"
                    Case Is = "I"
                        Return "Invited"
                    Case Is = "M"
                        Return "Modification Requested"
                    Case Is = "R"
                        Return "RequestedCancellation"
                    Case Is = "S"
                        Return "Transferred to Study"
                    ' Any unlisted code also shows as "".
                    Case Else

                        Return ""
                End Select
            End If
            ' An override returned by UserGetFormattedValue replaces the whole mapping, so user
            ' code can also give text for codes the list does not know.
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Status), LabelDsc) Then
                ' Key "Status" with the default caption "Status".
                Return XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Status))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' A Nothing or empty status, which is also what an unloaded lookup gives,
                        ' hides the field in Display mode.
                        If AuditionApplicant_Status = "" Then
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

    Public ReadOnly Property AuditionApplicant_Status_Active_Visible() As Boolean
        Get
            ' Option visibility is keyed by literal names rather than property names, so user code
            ' must use these exact strings. An unspecified option shows.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Like the other option flags, this ignores ViewMode; only user code can hide the Cancelled
    ''' option.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The key reads "TransferEvent", not the display text "Transferred to Event", so user code
    ''' must use this spelling.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferEvent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferEvent")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The key is "AuditionApplicant_Status_TransferGroup"; the display text for "G" is
    ''' "Transferred to Group".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Invited_Visible() As Boolean
        Get
            ' The key "AuditionApplicant_Status_Invited" is checked on every read, so user code
            ' can change the answer at runtime.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_Invited")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_ModificationRequested_Visible() As Boolean
        Get
            ' The key joins the words as "ModificationRequested", matching the spelling user code
            ' must pass.
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible() As Boolean
        Get
            ' This key is written as one word, "RequestedCancellation", and so is the formatted
            ' text for "R".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_TransferStudy_Visible() As Boolean
        Get
            ' The key is "AuditionApplicant_Status_TransferStudy"; the display text for "S" is
            ' "Transferred to Study".
            Select Case UserCodeCheckVisibility("AuditionApplicant_Status_TransferStudy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime() As Date
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Non-nullable, so before the lookup loads this reads as Date.MinValue. The Formatted
            ' companion formats that value, while Visible hides it in Display mode.
            Return AuditionApplicant_AuditionApplicantLK.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_ApplicationDateTime), FormattedValueOverride) Then
                ' Same dd-MMM-yy pattern and UI culture as DateEvidenceProvided_Formatted, so the
                ' time of day held in this value is not shown.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ApplicationDateTime), LabelDsc) Then
                ' Key "ApplicationDateTime" with the default caption "Application Date Time".
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ApplicationDateTime))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' This test is also what hides the date before the lookup loads, since the
                        ' getter then returns Date.MinValue.
                        If AuditionApplicant_ApplicationDateTime = Date.MinValue Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef() As String
        Get
            If IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Returned as held in the lookup. Before loading it is Nothing, which the Display-mode
            ' test treats the same as empty text.
            Return AuditionApplicant_AuditionApplicantLK.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ApplicationRef), LabelDsc) Then
                ' Key "ApplicationRef" with the default caption "Application Ref".
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ApplicationRef))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' VB treats Nothing and "" as equal here, so both an unloaded lookup and a
                        ' blank reference hide the field in Display mode.
                        If AuditionApplicant_ApplicationRef = "" Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable; the Visible companion uses Is Nothing, which for a Guid? tests whether a
            ' value is present.
            Return AuditionApplicant_AuditionApplicantLK.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_DiscountCodeID), LabelDsc) Then
                ' Key "DiscountCodeID" with the default caption "Discount Code ID".
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_DiscountCodeID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_DiscountCodeID Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Bursary1 and Bursary2 are separate nullable keys, and each has its own amount
            ' property. A key and its amount are shown or hidden independently of each other.
            Return AuditionApplicant_AuditionApplicantLK.Bursary1
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Bursary1), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Bursary1))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_Bursary1 Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Read from the same lookup row as Bursary1, so both keys appear together once the
            ' lookup has loaded.
            Return AuditionApplicant_AuditionApplicantLK.Bursary2
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Bursary2), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Bursary2))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_Bursary2 Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt() As Decimal
        Get
            If IsDesignMode Then
                ' The design-time amount is 1, so the Display-mode zero test lets designer
                ' previews show the field.
                Return 1
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nothing as a Decimal is 0. Before loading, the amount therefore reads as 0 and the
            ' Formatted companion shows a zero currency value.
            Return AuditionApplicant_AuditionApplicantLK.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_Bursary1Amt), FormattedValueOverride) Then
                ' Formats with the current culture, not the UI culture used for dates, so the
                ' currency symbol and decimals follow regional settings. For example 12.5 shows as
                ' "$12.50" under en-US.
                Return String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Bursary1Amt), LabelDsc) Then
                ' Key "Bursary1Amt" with the default caption "Bursary 1 Amt".
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Bursary1Amt))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' A zero amount is hidden in Display mode, so a bursary of exactly 0 never
                        ' shows there.
                        If AuditionApplicant_Bursary1Amt = 0 Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt() As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Read from the same lookup as Bursary1Amt, and 0 before that lookup loads.
            Return AuditionApplicant_AuditionApplicantLK.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_Bursary2Amt), FormattedValueOverride) Then
                ' The "c" format follows the current culture; for example 1234.5 under en-GB shows
                ' as "£1,234.50".
                Return String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Bursary2Amt), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Bursary2Amt))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' Same zero test as Bursary1Amt: a loaded amount of 0 and an unloaded
                        ' lookup both hide the field in Display mode.
                        If AuditionApplicant_Bursary2Amt = 0 Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property AuditionApplicant_InterestSource() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable key taken from the lookup row; no value hides it in Display mode.
            Return AuditionApplicant_AuditionApplicantLK.InterestSource
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InterestSource_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_InterestSource), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InterestSource_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_InterestSource))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_InterestSource Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable key; a lookup row without a value here looks unloaded to the Visible rule.
            Return AuditionApplicant_AuditionApplicantLK.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_AdditionalInformationForm), LabelDsc) Then
                ' Key "AdditionalInformationForm" with the default caption "Additional Information
                ' Form".
                Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_AdditionalInformationForm))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_AdditionalInformationForm Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable date: no value before loading or when the row holds none, and never
            ' Date.MinValue.
            Return AuditionApplicant_AuditionApplicantLK.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_LeaveRequestDate), FormattedValueOverride) Then
                ' A missing date formats as "" rather than as a default date.
                If AuditionApplicant_LeaveRequestDate.HasValue Then
                    ' Formatting the Date? directly works because a nullable with a value boxes as
                    ' its Date, so the pattern applies as it would to a plain Date.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
                End If
                Return ""
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_LeaveRequestDate), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_LeaveRequestDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' Unlike the non-nullable dates, emptiness here means no value, not
                        ' Date.MinValue.
                        If AuditionApplicant_LeaveRequestDate Is Nothing Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo() As String
        Get
            If IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Text from the lookup row, and Nothing before loading.
            Return AuditionApplicant_AuditionApplicantLK.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_LeaveRequestInfo), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_LeaveRequestInfo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_LeaveRequestInfo = "" Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property AuditionApplicant_LeaveReason() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable key taken from the lookup row; no value hides it in Display mode.
            Return AuditionApplicant_AuditionApplicantLK.LeaveReason
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LeaveReason_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_LeaveReason), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_LeaveReason))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_LeaveReason Is Nothing Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo() As String
        Get
            If IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Text from the lookup row; Nothing or "" hides it in Display mode.
            Return AuditionApplicant_AuditionApplicantLK.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_LeaveReasonInfo), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_LeaveReasonInfo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_LeaveReasonInfo = "" Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property AuditionApplicant_FinishDate() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable date from the lookup row; no value both before loading and when none is
            ' stored.
            Return AuditionApplicant_AuditionApplicantLK.FinishDate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_FinishDate), FormattedValueOverride) Then
                If AuditionApplicant_FinishDate.HasValue Then
                    ' Same branch as LeaveRequestDate: a value is formatted with the UI culture,
                    ' and no value gives an empty string.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
                End If
                Return ""
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_FinishDate), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_FinishDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_FinishDate Is Nothing Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nullable date; its Formatted and Visible companions both treat no value as empty.
            Return AuditionApplicant_AuditionApplicantLK.ChangeRequestDate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_ChangeRequestDate), FormattedValueOverride) Then
                If AuditionApplicant_ChangeRequestDate.HasValue Then
                    ' Pattern dd-MMM-yy in the UI culture, the same as the other date fields here.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
                End If
                Return ""
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ChangeRequestDate), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ChangeRequestDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_ChangeRequestDate Is Nothing Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo() As String
        Get
            If IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' The attribute declares a MaxLength of 1000; the value is returned exactly as the
            ' lookup holds it.
            Return AuditionApplicant_AuditionApplicantLK.ChangeRequestInfo
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ChangeRequestInfo), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ChangeRequestInfo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_ChangeRequestInfo = "" Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Reason() As String
        Get
            If IsDesignMode Then
                Return "(Reason Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Reason and Experience declare a MaxLength of 10000 and are returned as whole
            ' strings, with no trimming in this class.
            Return AuditionApplicant_AuditionApplicantLK.Reason
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Reason_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Reason), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Reason))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_Reason = "" Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Experience() As String
        Get
            If IsDesignMode Then
                Return "(Experience Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Same long-text handling as Reason: the whole string from the lookup, or Nothing
            ' before loading.
            Return AuditionApplicant_AuditionApplicantLK.Experience
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Experience_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_Experience), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_Experience))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_Experience = "" Then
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

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property AuditionApplicant_VATCode() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Non-nullable key. Without a lookup it is the default Guid, and its Visible companion
            ' still shows it.
            Return AuditionApplicant_AuditionApplicantLK.VATCode
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATCode_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_VATCode), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_VATCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " tblAudition "

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_AuditionDsc() As String
        Get
            If IsDesignMode Then
                Return "(AuditionDsc Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Although the attribute names tblAudition, this comes from the same applicant lookup
            ' as the applicant fields, so it loads and stays empty together with them.
            Return AuditionApplicant_AuditionApplicantLK.AuditionDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_AuditionDsc), LabelDsc) Then
                ' The default caption is "Audition", the same text as the default of the Audition
                ' key's label.
                Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_AuditionDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_AuditionDsc = "" Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property AuditionApplicant_ServiceType() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Non-nullable Guid whose Visible companion has no empty test, so it shows in every
            ' mode unless user code hides it.
            Return AuditionApplicant_AuditionApplicantLK.ServiceType
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceType_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ServiceType), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ServiceType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#Region " Levels 2  " '--------------------------------------------------------------------

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc() As String
        Get
            If IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Two tables away from the applicant, yet still read from the one applicant lookup, so
            ' no extra load is needed for it.
            Return AuditionApplicant_AuditionApplicantLK.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ServiceTypeDsc), LabelDsc) Then
                ' The default caption "Service Type" is the same text as the ServiceType key's
                ' default, so the two captions match unless translated separately.
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ServiceTypeDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_ServiceTypeDsc = "" Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory() As Byte
        Get
            If IsDesignMode Then
                ' The design-time category is 1, a non-zero sample value for previews.
                Return 1
            End If
            ' Nothing as Byte is 0.
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Returned as held in the lookup; its Visible companion shows it whatever the value.
            Return AuditionApplicant_AuditionApplicantLK.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_ServiceTypeCategory), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_ServiceTypeCategory))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region 'Levels '----------------------------------------------------------------------

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property AuditionApplicant_AcademicYear() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Non-nullable key from the lookup row, and the default Guid before loading.
            Return AuditionApplicant_AuditionApplicantLK.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_AcademicYear_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_AcademicYear), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_AcademicYear))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " tblContact "

    '--------------------------------------------------------------------------------------------
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_FirstName() As String
        Get
            If IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Name text from the contact columns, carried by the same applicant lookup row.
            Return AuditionApplicant_AuditionApplicantLK.FirstName
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_FirstName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_FirstName), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_FirstName))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_FirstName = "" Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_LastName() As String
        Get
            If IsDesignMode Then
                Return "(LastName Value)"
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Nothing before loading; Display mode then hides the field through the empty-text
            ' test.
            Return AuditionApplicant_AuditionApplicantLK.LastName
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LastName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_LastName), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_LastName))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        If AuditionApplicant_LastName = "" Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication() As Boolean
        Get
            If IsDesignMode Then
                ' Design previews show the flag as not set.
                Return False
            End If
            ' Nothing as Boolean is False, so without a lookup this reads as not blocked.
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Returned as held in the lookup. Its Visible companion shows it in every mode, even
            ' while it reads False before loading.
            Return AuditionApplicant_AuditionApplicantLK.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_BlockAllCommunication), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_BlockAllCommunication))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        Return True
                    Case Else
                        Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " tblTAPPayment "

    '--------------------------------------------------------------------------------------------
    <VSEditor("", "TransValue")>
    Public ReadOnly Property AuditionApplicant_TransValue() As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' The editor attribute names no table here, unlike the other linked fields, yet the
            ' value still comes from the applicant lookup.
            Return AuditionApplicant_AuditionApplicantLK.TransValue
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_TransValue_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_TransValue), FormattedValueOverride) Then
                ' Current-culture currency, as for the bursary amounts, so before loading it shows
                ' a zero amount.
                Return String.Format("{0:c}", AuditionApplicant_TransValue)
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_TransValue), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_TransValue))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' A zero value hides the field in Display mode, so a transaction value of
                        ' exactly 0 is never shown there.
                        If AuditionApplicant_TransValue = 0 Then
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
    '--------------------------------------------------------------------------------------------
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property AuditionApplicant_PaidValue() As Decimal
        Get
            If IsDesignMode Then
                Return 1
            End If
            If AuditionApplicant_AuditionApplicantLK Is Nothing Then Return Nothing
            ' Decimal from the lookup, and 0 before it loads.
            Return AuditionApplicant_AuditionApplicantLK.PaidValue
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted() As String
        Get
            Dim FormattedValueOverride As String = ""
            If Not UserGetFormattedValue(NameOf(AuditionApplicant_PaidValue), FormattedValueOverride) Then
                Return String.Format("{0:c}", AuditionApplicant_PaidValue)
            End If
            Return FormattedValueOverride
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PaidValue_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant_PaidValue), LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant_PaidValue))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    Case TortenixCoreEnums.ModelViewModeEnum.Display
                        ' Same zero rule as TransValue, applied to the paid amount.
                        If AuditionApplicant_PaidValue = 0 Then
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

#End Region

#End Region

#Region " User Code Linked Table Data Properties "

    ''' <summary>
    ''' Fixed message shown for evidence types that cannot be viewed.
    ''' </summary>
    Public ReadOnly Property AttachmentNotSupported() As String
        Get
            ' Language key "EvidenceNotSupported". The text does not depend on this record, so it
            ' reads the same for every item.
            Return XperiosLanguage.GetLanguageString("EvidenceNotSupported", "This Evidence type is not viewable in Xperios. Click the folder icon to open the evidence on your computer.")
        End Get
    End Property

    Public ReadOnly Property OpenAttachment_ToolTip() As String
        Get
            ' Image, PDF and YouTube are treated as viewable in a browser. This list matches
            ' OpenAttachmentIconPath and must stay in step with it.
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image, MediaTypeNoEnum.PDF, MediaTypeNoEnum.YouTube
                    ' Each wording has its own key: "OpenEvidence_Label" for the browser case and
                    ' "OpenEvidence_ToolTip" for the others.
                    Return XperiosLanguage.GetLanguageString("OpenEvidence_Label", "Open Evidence in Browser")
                Case Else
                    Return XperiosLanguage.GetLanguageString("OpenEvidence_ToolTip", "Open Evidence File")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only alias of AuditionEvidenceDsc; it raises no change event of its own.
    ''' </summary>
    Public ReadOnly Property EventEvidenceDsc() As String
        Get
            ' Reads through the AuditionEvidenceDsc getter, so it follows the same
            ' model-then-lookup order and the same design placeholder.
            Return AuditionEvidenceDsc
        End Get
    End Property

    ''' <summary>
    ''' Any MediaTypeNo value not listed falls to "Attach".
    ''' </summary>
    Public ReadOnly Property EvidenceIconPath() As String
        Get
            ' For example, "audio/mpeg" gives Audio and so "AudioIcon", and "application/pdf"
            ' gives PDF and so "PDFIcon".
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image
                    Return "ImageIcon"
                Case MediaTypeNoEnum.Audio
                    Return "AudioIcon"
                Case MediaTypeNoEnum.Video
                    Return "VideoIcon"
                Case MediaTypeNoEnum.Text
                    Return "TextIcon"
                Case MediaTypeNoEnum.PDF
                    Return "PDFIcon"
                Case MediaTypeNoEnum.YouTube
                    Return "YouTubeIcon"
                Case MediaTypeNoEnum.Word
                    Return "Word"
                Case MediaTypeNoEnum.Spreadsheet
                    Return "DataImport"
                Case Else
                    Return "Attach"
            End Select
        End Get
    End Property

    Public ReadOnly Property OpenAttachmentIconPath() As String
        Get
            ' For example, "image/jpeg" gives "OpenEvidenceImage", while "audio/mpeg" gives
            ' "OpenAttachment".
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image, MediaTypeNoEnum.PDF, MediaTypeNoEnum.YouTube
                    Return "OpenEvidenceImage"
                Case Else
                    Return "OpenAttachment"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Classifies the evidence from MediaType, with LinkURL as the last test. The tests run in
    ''' order and the first match wins, so a record with both a recognised MediaType and a link is
    ''' classed by its media type. Moving the link test up would change the icon, tooltip and URI
    ''' path for such records.
    ''' </summary>
    Public Shadows ReadOnly Property MediaTypeNo() As MediaTypeNoEnum
        Get
            ' A MediaType of Nothing is read as "", so only the link test can match.
            Dim MediaType As String = If(Me.MediaType, "")
            ' The length guard keeps Substring from throwing on short types. For example
            ' "image/png" gives "image" and so Image, while a three-character type skips the first
            ' three tests. The prefix is lower-cased first, so "Image/PNG" also matches.
            If MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "image" Then Return MediaTypeNoEnum.Image
            ' Reached only when the image test failed; for example, "audio/wav" gives Audio.
            If MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "audio" Then Return MediaTypeNoEnum.Audio
            ' For example, "video/mp4" gives Video.
            If MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "video" Then Return MediaTypeNoEnum.Video
            ' Any type beginning with "text", for example "text/csv", is classed as Text, so such
            ' a type never reaches the Word or Spreadsheet tests.
            If MediaType.Length >= 4 AndAlso MediaType.Substring(0, 4).ToLower = "text" Then Return MediaTypeNoEnum.Text
            ' PDF must match the whole type, unlike the prefix tests above, so "application/pdf;
            ' x" falls through to the tests below.
            If MediaType.ToLower = "application/pdf" Then Return MediaTypeNoEnum.PDF
            ' These Contains tests are case-sensitive and match anywhere in the string. For
            ' example the Word OOXML type
            ' "application/vnd.openxmlformats-officedocument.wordprocessingml.document" contains
            ' "officedocument.word". Word is tested before Spreadsheet, so a type containing both
            ' markers counts as Word.
            If MediaType.Contains(".doc") OrElse MediaType.Contains("officedocument.word") Then Return MediaTypeNoEnum.Word
            ' For example, the spreadsheet OOXML type containing "officedocument.spreadsheetml"
            ' matches the "officedocument.spre" marker.
            If MediaType.Contains(".xls") OrElse MediaType.Contains("officedocument.spre") Then Return MediaTypeNoEnum.Spreadsheet
            ' Reached only when none of the media type tests above matched.
            If LinkURL <> "" AndAlso LinkURL.ToLower.IndexOf("youtube") <> 0 Then Return MediaTypeNoEnum.YouTube
            ' With None, URI returns "" unless a link is already cached, EvidenceIconPath gives
            ' "Attach" and OpenAttachmentIconPath gives "OpenAttachment".
            Return MediaTypeNoEnum.None
        End Get
    End Property
    ''' <summary>
    ''' Turns a YouTube watch or short link into an embed address that autoplays. Any other link, or
    ''' any exception while cutting the link apart, returns LinkURL unchanged.
    ''' </summary>
    Private Function GetYoutubeURI() As String
        ' If LinkURL is Nothing, Contains throws and the Catch returns LinkURL, which is then
        ' Nothing.
        Try
            ' Both tests are case-sensitive, and "youtube" is tried before "youtu.be", so a link
            ' containing both takes this branch.
            If LinkURL.Contains("youtube") Then
                ' The video id is the text after the first "=" in the link, up to the first "&".
                ' For example a query of "v=abc123&t=30" gives "abc123".
                Dim LinkStr As String = LinkURL.Substring(LinkURL.IndexOf("=") + 1)
                ' Without an "&", the whole text after the "=" is kept as the id.
                If LinkStr.Contains("&") Then
                    LinkStr = LinkStr.Split("&")(0)
                End If
                ' Both branches append the same suffix, so keep them matching if the embed options
                ' change.
                Return "https://www.youtube.com/embed/" & LinkStr & "?&autoplay=1&rel=0"
            ElseIf LinkURL.Contains("youtu.be") Then
                ' For short links the id is the last path segment, up to any "?". For example
                ' ".../abc123?t=30" gives "abc123".
                Dim LinkStr As String = LinkURL.Substring(LinkURL.LastIndexOf("/") + 1)
                ' Without a "?", the whole last segment is kept as the id.
                If LinkStr.Contains("?") Then
                    LinkStr = LinkStr.Split("?")(0)
                End If
                Return "https://www.youtube.com/embed/" & LinkStr & "?&autoplay=1&rel=0"
            Else
                Return LinkURL
            End If
        Catch ex As Exception
            ' Any exception gives LinkURL back as it stands, and no error is reported.
            Return LinkURL
        End Try
    End Function

    ''' <summary>
    ''' Maps the evidence class to extension text; any class not listed returns an empty string.
    ''' </summary>
    Private Function GetExtension() As String
        Select Case MediaTypeNo
            Case MediaTypeNoEnum.Image, MediaTypeNoEnum.Audio, MediaTypeNoEnum.Video, MediaTypeNoEnum.PDF
                Dim SlashIndex As Integer = MediaType.IndexOf("/")
                ' For example, "image/png" gives "png" after the slash, and so ".png".
                Dim Extension As String = MediaType.Substring(SlashIndex + 1)
                If Not Extension(0) = "." Then
                    Return "." & Extension
                End If
                Return ""
            Case MediaTypeNoEnum.Word
                ' The OOXML Word type gives ".docx".
                If MediaType.Contains("officedocument.word") Then Return ".docx"
                Return MediaType
            Case MediaTypeNoEnum.Spreadsheet
                ' The OOXML spreadsheet type gives ".xlsx".
                If MediaType.Contains("officedocument.spre") Then Return ".xlsx"
                Return MediaType
            Case Else
                ' None, Text and YouTube all come here and give an empty string.
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' YouTube links are rebuilt on every read and never cached. Stored files get a secure link
    ''' that is fetched once into m_URI. MediaTypeNo None gives "".
    ''' </summary>
    Public ReadOnly Property URI() As String
        Get
            ' In VB, = "" is also true when m_URI is Nothing, so this covers both the Nothing and
            ' the empty state.
            If m_URI = "" Then
                Select Case MediaTypeNo
                    Case MediaTypeNoEnum.None
                        ' With no class and no cached link, nothing is fetched and the view gets
                        ' an empty string.
                        Return ""
                    Case MediaTypeNoEnum.YouTube
                        Return GetYoutubeURI()
                    Case Else
                        ' The fetch runs in the background and this read returns Nothing. On
                        ' success GetSecureURIAsync raises the change for "URI", so the binding
                        ' reads again and gets the cached link.
                        Task.Run(Async Function()
                                     Await GetSecureURIAsync()
                                 End Function)
                        Return Nothing
                End Select
            End If
            ' Once a link is cached it is returned for every class, and MediaTypeNo is no longer
            ' consulted.
            Return m_URI
        End Get
    End Property

#End Region

#End Region

#Region " Command Methods "

    ''' <summary>
    ''' Handles "OpenAttachment" here and hands every other command name to the base unchanged.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' CStr turns the parameter into text first, so the command name must arrive as a string or
        ' as a value convertible to one.
        Select Case CStr(Param)
            Case "OpenAttachment"
                ' A link takes precedence over a stored file. With LinkURL set, storage is never
                ' queried, even when the media type would point to a file.
                If LinkURL <> "" Then
                    ' Only absolute http or https links are handed to the shell. Any other text in
                    ' LinkURL is ignored, and the command still reports success.
                    If IsWebLink(LinkURL) Then
                        ' UseShellExecute lets the system's default handler open the address. In
                        ' .NET Core and later it defaults to False, and Process.Start with a URL
                        ' then fails.
                        System.Diagnostics.Process.Start(New ProcessStartInfo(LinkURL) With {.UseShellExecute = True})
                    End If
                Else
                    ' Awaited, so the command replies only after the stored-file open has been
                    ' attempted.
                    Await OpenAttachmentAsync()
                End If
                ' Success is reported whether or not anything was opened.
                Return New CommandReplyContext(True)
            Case Else
                ' The base reply is returned as it stands.
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    ''' <summary>
    ''' TryCreate with UriKind.Absolute rejects relative text, so a bare word fails. The scheme test
    ''' then excludes file, mailto and every other scheme.
    ''' </summary>
    Private Shared Function IsWebLink(Link As String) As Boolean
        ' LinkUri is read only after TryCreate has succeeded, because AndAlso stops at a False
        ' result.
        Dim LinkUri As System.Uri = Nothing
        Return System.Uri.TryCreate(Link, UriKind.Absolute, LinkUri) AndAlso
            (LinkUri.Scheme = System.Uri.UriSchemeHttp OrElse LinkUri.Scheme = System.Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' Asks the blob proxy for a secure link to this evidence's stored file. The file is named by
    ''' the evidence ID inside the fixed "ApplicationEvidence" container, so the ID must be loaded
    ''' before this runs.
    ''' </summary>
    Private Async Function GetSecureURIAsync() As Task
        ' Guid.ToString gives the hyphenated 36-character form, and that text is the name looked
        ' up in the container.
        Dim AuditionEvidenceID As String = AuditionEvidence.ToString
        ' Needs a current customer model; its number is passed to the proxy as text.
        Dim CustomerNoStr As String = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString
        ' Every evidence file is looked up in this one container, whatever its media type.
        Dim ContainerName As String = "ApplicationEvidence"
        ' A new proxy is created for each fetch; none is kept between calls.
        Dim ProxyWrapper As New AzureBlobManagerProxy
        ' The reply carries Success and the URI. When the URI getter starts this fetch through
        ' Task.Run, the await runs on a thread-pool thread.
        Dim ServerReplyURIString As ServerURIReplyContext = Await ProxyWrapper.GetContainerSecureURIAsync(AzureStoreAccountEnum.XperiosData, CustomerNoStr, ContainerName, AuditionEvidenceID, 60)
        ' On failure m_URI keeps its old value, so the next read of URI tries again. Nothing is
        ' reported to the caller.
        If ServerReplyURIString.Success Then
            ' Cached for later reads of URI, which then skip the fetch for as long as this item
            ' holds the value.
            m_URI = ServerReplyURIString.URI.ToString
            ' The name must stay "URI" so that bindings on the URI property re-read it.
            RaisePropertyChanged("URI")
        End If
    End Function

    ''' <summary>
    ''' Reached only with an empty LinkURL, so MediaTypeNo is never YouTube here and the link always
    ''' comes from storage.
    ''' </summary>
    Private Async Function OpenAttachmentAsync() As Task
        ' Awaiting the fetch here makes the open wait for the link, rather than rely on the
        ' background fetch that the URI getter starts.
        If URI = "" Then Await GetSecureURIAsync()
        ' Still empty when the fetch failed; in that case nothing opens and no error is shown.
        If URI <> "" Then
            ' Opened through the shell, as for web links, using the address the blob proxy
            ' returned.
            System.Diagnostics.Process.Start(New ProcessStartInfo(URI) With {.UseShellExecute = True})
        End If
        Return
    End Function

#End Region

#Region " Public Overrides Methods "

    ''' <summary>
    ''' Fetches only when no model is loaded; otherwise it returns a new reply without calling the
    ''' server.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' A model already present is kept even if it is stale; GetItemAsync is the call that
        ' forces a reload.
        If ItemModel Is Nothing Then Return Await GetItemAsync()
        ' An empty ServerReplyContext stands for "nothing to do"; whether it reads as success
        ' depends on that type's defaults.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reloads by the current AuditionEvidence. That value comes from the model or, without one,
    ''' from the lookup row; with neither it is the Guid type's default.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Goes through the ID overload, so the update check, the hooks and the Modified reset all
        ' apply in the same way.
        Return Await GetItemAsync(AuditionEvidence, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads one record by ID. The model must be set before linked tables and the after-load hook
    ''' run, because they read it. Modified is cleared last, so values those hooks assign through
    ''' the setters do not leave the item marked dirty.
    ''' </summary>
    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored first, before any step that may read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, the current model is kept and an empty reply is returned.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync() ' Lookups already updated in the parent vm list
        End If
        ' Runs after the lookup step and before the proxy is created and the record is fetched.
        BeforeGetItem()
        ' Built with UseMaster and False, the same arguments SaveDataAsync uses.
        Dim ProxyWrapper As New AuditionEvidenceProxy(UseMaster, False)
        ' A single round trip that fetches the evidence row by ID.
        Dim ServerReplyModel As ServerModelReplyContext(Of AuditionEvidenceModel) = Await ProxyWrapper.GetAuditionEvidenceModelAsync(ID)
        ' Nothing below runs on failure, so the previous ItemModel stays in place.
        If ServerReplyModel.Success Then
            ' A successful call that returns no model is turned into a failure naming the ID, so
            ' callers only need to test Success.
            If ServerReplyModel.Model Is Nothing Then
                ' Any result text is cleared, so the not-found error alone describes the reply.
                ServerReplyModel.ResultInformation = ""
                ServerReplyModel.Success = False
                ServerReplyModel.ErrorContext = New ErrorContext($"AuditionEvidence with ID {ID} not found", "", "")
                ' Returns before ItemModel is touched, so the item keeps whatever model it had.
                Return ServerReplyModel.ToServerReplyContext
            End If
            ' Replacing the model swaps the source of every field getter at once.
            ItemModel = ServerReplyModel.Model
            ' Linked tables load before the after-load hook, so the hook can rely on them.
            Dim LinkedTablesResponse As ServerReplyContext = Await LoadLinkedTablesAsync()
            Dim AfterResponse As ServerReplyContext = Await AfterGetItemAsync()
            Modified = False
        End If
        ' The typed server reply is converted to the general reply type for the caller.
        Return ServerReplyModel.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes at once with an empty reply. Protected Friend makes it reachable from derived
        ' types and from this assembly.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' No linked tables are loaded here; the applicant lookup comes from
    ''' EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync instead.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes at once, so GetItemAsync moves straight on to AfterGetItemAsync.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Runs four steps, each only after the previous one succeeded: the before-update hook, the
    ''' server update, the after-update hook, then the sync update. The reply of the first failing
    ''' step is returned. Modified stays True until the after-update hook succeeds.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The before-update hook can stop the save by returning a failed reply, and then no proxy
        ' is created.
        Dim ServerReplyModel As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If ServerReplyModel.Success Then
            ' One proxy serves both the update and the sync step below.
            Dim AuditionEvidenceProxy As New AuditionEvidenceProxy(UseMaster, False)
            ' Sends the whole ItemModel. Its reply replaces the hook's, so a server failure is
            ' what the caller sees.
            ServerReplyModel = Await AuditionEvidenceProxy.UpdateAuditionEvidenceModelAsync(ItemModel)
            If ServerReplyModel.Success Then
                ' Runs only after the server has accepted the update.
                ServerReplyModel = Await AfterUpdateUserCodeAsync()
                If ServerReplyModel.Success Then
                    Modified = False
                    ' UpdateLKDataAsync returns no reply, so the caller's result is the
                    ' after-update hook's reply.
                    Await UpdateLKDataAsync(AuditionEvidenceProxy)
                End If
            End If
        End If
        Return ServerReplyModel
    End Function

    ''' <summary>
    ''' Pushes the lookup copy of this record after a save. Added-or-modified is checked before
    ''' deleted, so it wins when both flags are set; with neither flag set, nothing is sent.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AuditionEvidenceProxy As AuditionEvidenceProxy) As Task
        ' Both flag tests read ItemModel, so a model must be loaded before this runs.
        If ItemModel.WasAddedOrModified Then
            ' Only the lookup columns are copied into a fresh model. They are read through the
            ' view model properties, which take them from ItemModel.
            Dim NewLKModel As New AuditionEvidenceModel With {
                   .AuditionEvidence = AuditionEvidence,
                   .AuditionApplicant = AuditionApplicant,
                   .AuditionEvidenceDsc = AuditionEvidenceDsc,
                   .MediaType = MediaType,
                   .FileExtension = FileExtension,
                   .LinkURL = LinkURL,
                   .DateEvidenceProvided = DateEvidenceProvided}
            ' Sends the fresh model rather than ItemModel, so only the lookup columns reach the
            ' sync call.
            Await AuditionEvidenceProxy.UpdateAuditionEvidenceToSyncAsync(True, NewLKModel)
        ElseIf ItemModel.WasDeleted Then
            ' A delete sends only the ID.
            Await AuditionEvidenceProxy.DeleteAuditionEvidenceToSyncAsync(True, AuditionEvidence)
        End If
    End Function

    ''' <summary>
    ''' This item has no lookups of its own, so the flag is simply set.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Sets the flag without any server call; GetItemAsync stores the result of this call for a
        ' standalone item.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

#Region " User Code Protected Methods "

#Region " Lookup Methods (AuditionApplicant_AuditionApplicantLK) "

    ''' <summary>
    ''' Setting this raises no change event. Bindings on the linked properties re-read only when
    ''' something else raises one, such as the AuditionApplicant setter.
    ''' </summary>
    Public Property AuditionApplicant_AuditionApplicantLK() As LKAuditionApplicantViewModel
        Get
            ' Plain field access with no loading, so a read before
            ' EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync returns Nothing.
            Return m_AuditionApplicant_AuditionApplicantLK
        End Get
        Set(value As LKAuditionApplicantViewModel)
            ' Assigning Nothing makes the next Ensure call load again, this time by the current
            ' AuditionApplicant.
            m_AuditionApplicant_AuditionApplicantLK = value
        End Set
    End Property

#Region " EnsureLoaded Function "

    ''' <summary>
    ''' Loads the applicant lookup that every AuditionApplicant_* linked property reads. It loads at
    ''' most once: a lookup already present is kept, even if AuditionApplicant has changed since. A
    ''' failed reply leaves it Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync() As Task

        If AuditionApplicant_AuditionApplicantLK Is Nothing Then

            ' A new proxy is created for each attempt.
            Dim ProxyWrapper As AuditionApplicantProxy = New AuditionApplicantProxy()
            ' Queries by the current AuditionApplicant; with no model and no lookup row, that is
            ' the Guid type's default.
            Dim ServerReply As ServerLKModelReplyContext(Of LKAuditionApplicantModel) =
                        Await ProxyWrapper.AuditionApplicantLookupItemAsync(AuditionApplicant)
            ' On failure nothing is stored, and no error reaches the caller, since the method
            ' returns a plain Task.
            If ServerReply.Success Then
                ' The lookup row is set before the view model is assigned, so the linked getters
                ' never see a lookup without its row.
                Dim NewViewModel As New LKAuditionApplicantViewModel
                NewViewModel.LKAuditionApplicantModel = ServerReply.Model
                AuditionApplicant_AuditionApplicantLK = NewViewModel
            End If

        End If

    End Function
#End Region

#End Region

#End Region

End Class
