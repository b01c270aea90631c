' Presents one contact activity item to a data-bound view. It wraps an item model and exposes
' three fields for editing: ToAddress, SubstitutionValues and ViewedDate. It also exposes a
' read-only set of recipient contact fields read from Recipient_ContactLK. Most fields have
' _Label, _Visible and _ToolTip companions that first ask user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip) and otherwise fall back to language strings or
' ViewMode rules. Each write goes through ChangePropertyValue into the model, then marks the
' model, the owning collection when attached, and this item as modified, and finally reports the
' old value to PropertyModified.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Internals"
    ''' <summary>
    ''' Wires the item to its collection, parent view model and model before InitialiseViewModel
    ''' runs, so initialisation can already rely on those links. Attach decides two things: whether
    ''' the item joins the collection's VmList, and whether its setters later flag the collection as
    ''' modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ContactActivityItemViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As Core.IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                      Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets ParentCollection be Nothing, leaving ParentViewModel Nothing
        ' instead of throwing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' The item is registered in VmList only after all its fields are set, so code reacting to
        ' the addition sees a fully populated item. This step dereferences ParentCollection
        ' without a null check, so Attach = True needs a non-null collection.
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel so that initialisation can read it.
        Me.ItemTypeDsc = "ContactActivityItems"
        ' Runs last because it may read any of the fields assigned above.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The root is never stored on the item. It is always read through the owning collection, so a
    ''' detached item with no collection reports Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Properties"
#Region "Recipient"
    ''' <summary>
    ''' The checkbox state is derived entirely from Recipient.HasValue; no separate flag is kept.
    ''' </summary>
    Public Property Recipient_IsChecked() As Boolean
        Get
            Return Recipient.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old state is captured before any change so that PropertyModified receives the
            ' value as it was before this assignment.
            Dim OrigVal As Boolean = Recipient.HasValue
            ' Only unchecking acts on the data, by clearing Recipient. Checking leaves Recipient
            ' untouched, so the getter keeps returning False until a Recipient is actually
            ' assigned.
            If value = False Then Recipient = Nothing
            RaisePropertyChanged("Recipient_IsChecked")
            ' Recipient_Visible depends on whether Recipient is set in Edit mode, so the view is
            ' told to re-evaluate it as well.
            RaisePropertyChanged("Recipient_Visible")
            PropertyModified(Of Boolean)("Recipient_IsChecked", OrigVal)
        End Set
    End Property

    ''' <summary>
    ''' This is the visibility rule the other _Visible properties repeat. A user-code Hide or Show
    ''' answer wins outright. With no user answer, Edit mode hides the field while it is empty, and
    ''' any other mode shows it. For example, ViewMode Edit with Recipient Nothing gives False,
    ''' while the same item in a non-Edit mode gives True.
    ''' </summary>
    Public ReadOnly Property Recipient_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            ' In Edit mode an empty Recipient hides the field; a Recipient with a
                            ' value falls through to the Return True below.
                            If Recipient Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value outside the three handled
            ' cases, which then counts as hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property Recipient_ToolTip() As String
        Get
            ' A user-defined tooltip takes priority over the language string.
            Dim TooltipDsc As String = UserDefinedToolTip("Recipient")
            ' In Visual Basic a Nothing string compares equal to "", so a hook that returns
            ' Nothing also falls back to the localised default.
            If TooltipDsc = "" Then Return XperiosLanguage.GetLanguageString("Recipient_ToolTip", "Enter Recipient")
            Return TooltipDsc
        End Get
    End Property

#End Region

#Region "SubstitutionValues"
    ''' <summary>
    ''' The attribute links the property to column SubstitutionValues of tblContactActivityItem with
    ''' MaxLength 10000. The setter itself does not check that length.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public Property SubstitutionValues() As String
        Get
            ' In design mode a fixed placeholder is returned so a designer surface has text to
            ' show without a loaded model.
            If Bootstrapper.IsDesignMode Then Return "(SubstitutionValues Value)"
            ' A view model without a model reads as Nothing instead of throwing.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SubstitutionValues
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so bindings can set the field to "" but never to Nothing
            ' through this setter. Without a model there is nothing to write to, so the call does
            ' nothing.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return
            ' The model value is read before ChangePropertyValue replaces it, so the change hook
            ' can see what was overwritten.
            Dim OrigVal As String = ItemModel.SubstitutionValues
            ' ChangePropertyValue receives the model field ByRef and returns True when it reports
            ' a change. Only then is the view notified.
            If ChangePropertyValue(Of String)(ItemModel.SubstitutionValues, value, "SubstitutionValues") Then RaisePropertyChanged("SubstitutionValues")
            ' The model, the attached collection and this item are flagged as modified on every
            ' accepted assignment, including when ChangePropertyValue returned False.
            ItemModel.MarkAsModified()
            ' A detached item never touches ParentCollection here, so an unattached item may have
            ' no collection.
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Called last, after the model and modified flags are updated, so the hook observes
            ' the new state together with the old value.
            PropertyModified(Of String)("SubstitutionValues", OrigVal)
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills LabelDsc by reference and returns True to supply a custom label.
    ''' Otherwise the localised label is looked up under the key "SubstitutionValues".
    ''' </summary>
    Public ReadOnly Property SubstitutionValues_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SubstitutionValues", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            ' A model-less item returns Nothing from SubstitutionValues, and
                            ' Nothing = "" is True in Visual Basic, so that case is hidden in Edit
                            ' mode too.
                            If SubstitutionValues = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SubstitutionValues_ToolTip() As String
        Get
            Dim TooltipDsc As String = UserDefinedToolTip("SubstitutionValues")
            If TooltipDsc = "" Then Return XperiosLanguage.GetLanguageString("SubstitutionValues_ToolTip", "Enter Substitution Values")
            Return TooltipDsc
        End Get
    End Property

#End Region

#Region "ToAddress"
    ''' <summary>
    ''' Same read, write and modified-flag pattern as SubstitutionValues, bound to column ToAddress
    ''' with MaxLength 512.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public Property ToAddress() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ToAddress Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ToAddress
        End Get
        Set(ByVal value As String)
            ' As with SubstitutionValues, a Nothing value or a missing model leaves the field
            ' unchanged.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return
            Dim OrigVal As String = ItemModel.ToAddress
            ' Only ToAddress itself is re-announced. ToAddress_Visible is recalculated the next
            ' time the view reads it.
            If ChangePropertyValue(Of String)(ItemModel.ToAddress, value, "ToAddress") Then RaisePropertyChanged("ToAddress")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of String)("ToAddress", OrigVal)
        End Set
    End Property
    Public ReadOnly Property ToAddress_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ToAddress", LabelDsc) = True Then Return LabelDsc
            ' Without a user override, the label and tooltip use language keys built from the
            ' field name ("ToAddress", "ToAddress_ToolTip") with English defaults.
            Return XperiosLanguage.GetLanguageString("ToAddress", "To Address")
        End Get
    End Property

    Public ReadOnly Property ToAddress_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            ' In Edit mode an empty or Nothing address hides the field unless user
                            ' code said Show.
                            If ToAddress = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ToAddress_ToolTip() As String
        Get
            Dim TooltipDsc As String = UserDefinedToolTip("ToAddress")
            If TooltipDsc = "" Then Return XperiosLanguage.GetLanguageString("ToAddress_ToolTip", "Enter To Address")
            Return TooltipDsc
        End Get
    End Property

#End Region

#Region "ViewedDate"
    ''' <summary>
    ''' User code may supply the whole formatted text. Otherwise the date is rendered with the
    ''' pattern dd-MMM-yy, giving a two-digit day, an abbreviated month name and a two-digit year. A
    ''' date with no value yields "", never Nothing.
    ''' </summary>
    Public ReadOnly Property ViewedDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("ViewedDate", FormattedValue) = False Then
                ' CurrentUICulture supplies the month abbreviation, so the same date shows
                ' different month text under different UI languages.
                If ViewedDate.HasValue Then FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ViewedDate)
            End If
            Return FormattedValue
        End Get
    End Property

    ' Use: ViewedDate_Formatted to get a formatted version of the value 
    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public Property ViewedDate() As Nullable(Of Date)
        Get
            ' Design mode returns a fixed sample date so date controls render in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing Then Return Nothing
            ' Covers an item model whose ViewedDate has no value, returning an empty Nullable
            ' instead of passing it through.
            If ItemModel.ViewedDate Is Nothing Then Return Nothing
            Return ItemModel.ViewedDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Unlike the string setters, Nothing is accepted here because clearing the date is a
            ' valid edit; only a missing model blocks the write.
            If ItemModel Is Nothing Then Return
            Dim OrigVal As Nullable(Of Date) = ItemModel.ViewedDate
            ' ViewedDate_Formatted and ViewedDate_Visible are both derived from the date, so they
            ' are re-announced together with it whenever the value really changed.
            If ChangePropertyValue(Of Nullable(Of Date))(ItemModel.ViewedDate, value, "ViewedDate") = True Then
                RaisePropertyChanged("ViewedDate")
                RaisePropertyChanged("ViewedDate_Formatted")
                RaisePropertyChanged("ViewedDate_Visible")
            End If
            ' The modified flags are set even when the date was unchanged, so re-entering the same
            ' date still marks the item and an attached collection as modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Nullable(Of Date))("ViewedDate", OrigVal)
        End Set
    End Property
    Public ReadOnly Property ViewedDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ViewedDate", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ViewedDate", "Viewed Date")
        End Get
    End Property

    ''' <summary>
    ''' Toggles the date through the ViewedDate setter, so notifications, modified flags and the
    ''' ViewedDate change hook all run as for a direct edit.
    ''' </summary>
    Public Property ViewedDate_IsChecked() As Boolean
        Get
            Return ViewedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim OrigVal As Boolean = ViewedDate.HasValue
            ' Checking always writes today's date with the time part removed by .Date, replacing
            ' any earlier date already stored. Unchecking clears the date.
            ViewedDate = If(value = True, New Nullable(Of Date)(Date.Now.Date), Nothing)
            RaisePropertyChanged("ViewedDate_IsChecked")
            RaisePropertyChanged("ViewedDate_Visible")
            ' Two hook calls result from one toggle: the inner ViewedDate change, then this one
            ' reporting the previous checkbox state.
            PropertyModified(Of Boolean)("ViewedDate_IsChecked", OrigVal)
        End Set
    End Property

    ''' <summary>
    ''' Follows the shared visibility rule. In Edit mode an unset date hides the field unless user
    ''' code forces Show.
    ''' </summary>
    Public ReadOnly Property ViewedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ViewedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If ViewedDate Is Nothing Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ViewedDate_ToolTip() As String
        Get
            ' Tooltip lookup matches the other fields: a non-empty user tooltip wins, otherwise
            ' the "ViewedDate_ToolTip" language string.
            Dim TooltipDsc As String = UserDefinedToolTip("ViewedDate")
            If TooltipDsc = "" Then Return XperiosLanguage.GetLanguageString("ViewedDate_ToolTip", "Enter Viewed Date")
            Return TooltipDsc
        End Get
    End Property
#End Region

#Region "Recipient Lookup"
    ''' <summary>
    ''' The lookup fields below are read-only copies of the recipient contact's columns, reached
    ''' through Recipient_ContactLK. The null-conditional makes each one Nothing when no contact is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Recipient_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' ?. returns Nothing instead of throwing when Recipient_ContactLK is Nothing.
            Return Recipient_ContactLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Recipient_ContactName_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The override key carries the "Recipient_" prefix, but the fallback language key does
            ' not. Custom labels can therefore differ per lookup, while the default text is shared
            ' with any other screen that uses the plain key.
            If UserGetLabelDsc("Recipient_ContactName", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property
    Public ReadOnly Property Recipient_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            ' With no contact loaded the name reads as Nothing, which equals ""
                            ' here, so in Edit mode the field is hidden.
                            If Recipient_ContactName = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Recipient_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' ?. on a Boolean member yields a nullable Boolean. If(..., False) collapses a missing
            ' contact to False so the property keeps its non-nullable type.
            Return If(Recipient_ContactLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property Recipient_Individual_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_Individual", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text lookups, this field has no Edit-mode emptiness test, because a Boolean has
    ''' no empty value. With no user-code answer it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property Recipient_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Individual")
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

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Recipient_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' Title reads Nothing when there is no contact, and its label override key is
            ' "Recipient_Title".
            Return Recipient_ContactLK?.Title
        End Get
    End Property
    Public ReadOnly Property Recipient_Title_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_Title", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property
    Public ReadOnly Property Recipient_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            ' Hidden in Edit mode while empty, following the same rule as the
                            ' other text lookups.
                            If Recipient_Title = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Recipient_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' First, middle and last names each come from their own contact column, each null-safe
            ' in the same way.
            Return Recipient_ContactLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Recipient_FirstName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_FirstName", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property Recipient_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_FirstName = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Recipient_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            ' A contact with no middle name gives "" or Nothing, and either one hides the field in
            ' Edit mode.
            Return Recipient_ContactLK?.MiddleName
        End Get
    End Property
    Public ReadOnly Property Recipient_MiddleName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_MiddleName", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
        End Get
    End Property
    Public ReadOnly Property Recipient_MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_MiddleName = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Recipient_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Recipient_ContactLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Recipient_LastName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_LastName", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property Recipient_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_LastName = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Recipient_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            ' KnownAs is read as stored on the contact; this view model never derives it from the
            ' other name parts.
            Return Recipient_ContactLK?.KnownAs
        End Get
    End Property
    Public ReadOnly Property Recipient_KnownAs_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_KnownAs", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
        End Get
    End Property
    Public ReadOnly Property Recipient_KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_KnownAs = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Recipient_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' The personal and work addresses are separate columns, each with its own label key,
            ' visibility check and user-code overrides.
            Return Recipient_ContactLK?.Email
        End Get
    End Property
    Public ReadOnly Property Recipient_Email_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_Email", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property
    Public ReadOnly Property Recipient_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_Email = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Recipient_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return Recipient_ContactLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Recipient_WorkEmail_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_WorkEmail", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End Get
    End Property
    Public ReadOnly Property Recipient_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_WorkEmail = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Recipient_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            ' The website value is passed through as stored, without checking or normalising it
            ' here.
            Return Recipient_ContactLK?.WebSiteURL
        End Get
    End Property
    Public ReadOnly Property Recipient_WebSiteURL_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_WebSiteURL", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
        End Get
    End Property
    Public ReadOnly Property Recipient_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_WebSiteURL = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Recipient_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' The phone lookups follow one pattern: a design-mode placeholder, then the contact
            ' column, then Nothing when no contact is loaded.
            Return Recipient_ContactLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Recipient_LandLine1_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_LandLine1", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property
    Public ReadOnly Property Recipient_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_LandLine1 = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Recipient_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            Return Recipient_ContactLK?.LandLine2
        End Get
    End Property
    Public ReadOnly Property Recipient_LandLine2_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_LandLine2", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
        End Get
    End Property
    Public ReadOnly Property Recipient_LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_LandLine2 = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Recipient_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Mobile1 and Mobile2 are independent columns, and either one may be empty while the
            ' other is set.
            Return Recipient_ContactLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Recipient_Mobile1_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_Mobile1", LabelDsc) = True Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property Recipient_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case VMInputModes.Edit
                            If Recipient_Mobile1 = "" Then Return False
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Recipient_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            ' Mobile2 follows the same null-safe read as Mobile1, returning Nothing when the
            ' contact lookup is not loaded.
            Return Recipient_ContactLK?.Mobile2
        End Get
    End Property
    Public ReadOnly Property Recipient_Mobile2_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Recipient_Mobile2", LabelDsc) = True Then Return LabelDsc
            ' Without a user label the default text comes from the shared "Mobile2" language key.
            Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
        End Get
    End Property
#End Region

#End Region

End Class
