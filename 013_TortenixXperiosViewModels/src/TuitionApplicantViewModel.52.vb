' Exposes tuition applicant fields, from DiscountCodeID through InterestSource, as bindable
' properties over ItemModel, each paired with label, tooltip and sometimes visibility or checkbox
' companions. Getters check design mode first, then read ItemModel when present, then fall back to
' LKTuitionApplicantViewModel.GetValue by field name. Setters write through ChangePropertyValue
' and raise notifications for the field and its dependent companions. They then mark the model,
' this view model and an attached ParentCollection as modified, and report the old value through
' PropertyModified. Labels and tooltips prefer user-defined text and otherwise use XperiosLanguage
' with a built-in English default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' DiscountCodeID overrides the base member, and the attribute names tblTuitionApplicant with
    ''' the DiscountCodeID column. Because design mode is tested first, the designer path never
    ''' reads ItemModel or the lookup view model.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountCodeID")>
    Public Overrides Property DiscountCodeID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = False Then
                ' ItemModel wins over LKTuitionApplicantViewModel. When ItemModel exists but its
                ' DiscountCodeID is empty, Nothing is returned and the lookup view model is not
                ' consulted.
                If ItemModel IsNot Nothing Then
                    If ItemModel.DiscountCodeID IsNot Nothing Then
                        Return ItemModel.DiscountCodeID
                    End If
                    Return Nothing
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    ' Without an ItemModel the value is fetched by field name from
                    ' LKTuitionApplicantViewModel. If both sources are missing, control falls
                    ' through to the final Return Nothing.
                    Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("DiscountCodeID")
                End If
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the pre-edit value; for example, a change from Nothing to a Guid
                ' reports Nothing as the original.
                Dim originalValue As Guid? = ItemModel.DiscountCodeID
                Dim filterChanged As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.DiscountCodeID, value, "DiscountCodeID")
                ' Notifications fire only when ChangePropertyValue reports a change. The _Visible
                ' and _DiscountCodeIDLK names are raised with the id so bound visibility and
                ' lookup selection re-read it.
                If filterChanged Then
                    RaisePropertyChanged("DiscountCodeID")
                    RaisePropertyChanged("DiscountCodeID_Visible")
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                ' These bookkeeping steps run even when filterChanged is False, so assigning the
                ' same value again still marks ItemModel and this view model as modified and calls
                ' PropertyModified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True, so a detached view model
                ' sets its own Modified flag without reaching a collection.
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("DiscountCodeID", originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_Label() As String
        Get
            Dim lbl As String = ""
            ' When UserGetLabelDsc reports True, lbl as left by that call is returned. Otherwise
            ' the language lookup supplies the text, with 'Discount Code ID' as its default.
            If Me.UserGetLabelDsc("DiscountCodeID", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("DiscountCodeID")
            ' In Visual Basic a Nothing string compares equal to "", so both a null and an empty
            ' user tooltip fall back to the language string.
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            End If
            Return ttp
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "DiscountDsc")>
    Public Overrides Property DiscountDsc() As String
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiscountDsc
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of String)("DiscountDsc")
                End If
            Else
                Return "(DiscountDsc Value)"
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, with no change, notification or modified
            ' flag. DiscountDsc can therefore be cleared only to an empty string through this
            ' setter, never to Nothing.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim originalValue As String = ItemModel.DiscountDsc
                    Dim filterChanged As Boolean = ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc")
                    If filterChanged Then
                        RaisePropertyChanged("DiscountDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DiscountDsc", originalValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("DiscountDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("DiscountDsc")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            End If
            Return ttp
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Fee")>
    Public Overrides Property Fee() As Decimal
        Get
            ' Fee follows the same order as DiscountCodeID: design mode, then ItemModel, then the
            ' lookup view model. Decimal cannot be null, so ItemModel.Fee is returned without a
            ' null test.
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Fee
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("Fee")
                End If
            Else
                Return 1
            End If
            ' For a Decimal, Nothing converts to 0, so Fee reads 0 when neither ItemModel nor
            ' LKTuitionApplicantViewModel is present, and 1 in design mode.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Decimal = ItemModel.Fee
                Dim filterChanged As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.Fee, value, "Fee")
                ' Fee_Formatted is raised together with Fee, so any formatted display of the
                ' amount is re-read after an actual change.
                If filterChanged Then
                    RaisePropertyChanged("Fee")
                    RaisePropertyChanged("Fee_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Fee", originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Fee_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("Fee", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property Fee_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("Fee")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("Fee_ToolTip", "Enter Fee")
            End If
            Return ttp
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public Overrides Property FinishDate() As Date?
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    If ItemModel.FinishDate IsNot Nothing Then
                        Return ItemModel.FinishDate
                    End If
                    Return Nothing
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Date?)("FinishDate")
                End If
            Else
                Return CDate("01-Jan-2000")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Date? = ItemModel.FinishDate
                Dim filterChanged As Boolean = ChangePropertyValue(Of Date?)(ItemModel.FinishDate, value, "FinishDate")
                If filterChanged Then
                    RaisePropertyChanged("FinishDate")
                    ' FinishDate feeds its formatted text and its visibility as well as its own
                    ' binding, so all three names are raised on a change.
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("FinishDate", originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("FinishDate", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property FinishDate_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("FinishDate")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            End If
            Return ttp
        End Get
    End Property

    ''' <summary>
    ''' Gender is declared here rather than overriding a base member, unlike DiscountCodeID. It
    ''' follows the same read and write path, and Gender_IsChecked and Gender_Visible build on it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public Property Gender() As Guid?
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    If ItemModel.Gender IsNot Nothing Then
                        Return ItemModel.Gender
                    End If
                    Return Nothing
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Gender")
                End If
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.Gender
                Dim filterChanged As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Gender, value, "Gender")
                If filterChanged Then
                    RaisePropertyChanged("Gender")
                    RaisePropertyChanged("Gender_Visible")
                    RaisePropertyChanged("Gender_GenderLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Gender", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Gender_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("Gender", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether Gender has a value. Reading it returns Gender.HasValue, so a
    ''' Nothing Gender shows as unchecked.
    ''' </summary>
    Public Property Gender_IsChecked As Boolean
        Get
            Return Gender.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue is taken before either branch runs, because unchecking sets
            ' Gender to Nothing and HasValue would then already be False.
            Dim originalValue As Boolean = Gender.HasValue
            If value = False Then
                ' Unchecking clears Gender through its own setter, which raises the Gender
                ' notifications and marks the record modified.
                Gender = Nothing
            Else
                ' Count converts to Boolean, so any nonzero count selects the first entry. For
                ' example, with three genders available, AvailableGenderLK(0) is assigned to
                ' Gender_GenderLK.
                If Me.AvailableGenderLK.Count Then
                    Gender_GenderLK = Me.AvailableGenderLK(0)
                    RaisePropertyChanged("Gender_GenderLK")
                Else
                    ' With no genders to choose from, no value is assigned and only a message is
                    ' shown. The notifications below still fire, so the checkbox re-reads
                    ' Gender.HasValue.
                    BaseViewModel.DisplayMessage("Select " & Gender_Label, "No 'Genders' found. Please close this form and define at least one 'Gender' in order to select this option")
                End If
            End If
            RaisePropertyChanged("Gender_IsChecked")
            RaisePropertyChanged("Gender_Visible")
            ' The checkbox edit is reported under its own name with the earlier HasValue, in
            ' addition to any report the Gender setter made.
            PropertyModified("Gender_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property Gender_Visible() As Boolean
        Get
            ' User code decides first: Hide and Show are final. Notspecified hides the field only
            ' in Valuation view mode when Gender is Nothing, and shows it otherwise. A result not
            ' matched by any Case falls through to False.
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Valuation Then
                        If Gender Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Gender_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("Gender")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("Gender_ToolTip", "Enter Gender")
            End If
            Return ttp
        End Get
    End Property

    ''' <summary>
    ''' GoodsValue mirrors Fee: it reads 1 in design mode and 0 when no source exists, and
    ''' GoodsValue_Formatted is raised with each actual change.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public Overrides Property GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.GoodsValue
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")
                End If
            Else
                Return 1
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Decimal = ItemModel.GoodsValue
                Dim filterChanged As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue")
                If filterChanged Then
                    RaisePropertyChanged("GoodsValue")
                    RaisePropertyChanged("GoodsValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("GoodsValue", originalValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property GoodsValue_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("GoodsValue", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("GoodsValue")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("GoodsValue_ToolTip", "Enter Goods Value")
            End If
            Return ttp
        End Get
    End Property

    ''' <summary>
    ''' HireID is a new member with the same read and write path as Gender. HireID_IsChecked and
    ''' HireID_Visible build on it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public Property HireID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    If ItemModel.HireID IsNot Nothing Then
                        Return ItemModel.HireID
                    End If
                    Return Nothing
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("HireID")
                End If
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.HireID
                Dim filterChanged As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.HireID, value, "HireID")
                If filterChanged Then
                    RaisePropertyChanged("HireID")
                    RaisePropertyChanged("HireID_Visible")
                    RaisePropertyChanged("HireID_HireIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("HireID", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("HireID", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return lbl
        End Get
    End Property

    Public Property HireID_IsChecked As Boolean
        Get
            Return HireID.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = HireID.HasValue
            ' Only unchecking acts on HireID. Checking True changes no stored value here, and the
            ' getter goes on reporting HireID.HasValue.
            If value = False Then
                HireID = Nothing
            End If
            RaisePropertyChanged("HireID_IsChecked")
            RaisePropertyChanged("HireID_Visible")
            PropertyModified("HireID_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            ' Same rule as Gender_Visible: in Valuation mode an unset HireID hides the field,
            ' while Show and Hide from user code take precedence.
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Valuation Then
                        If HireID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("HireID")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return ttp
        End Get
    End Property

    ''' <summary>
    ''' HireInformationForm holds a nullable Guid and follows the same getter and setter steps as
    ''' Gender and HireID.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireInformationForm")>
    Public Property HireInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    If ItemModel.HireInformationForm IsNot Nothing Then
                        Return ItemModel.HireInformationForm
                    End If
                    Return Nothing
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("HireInformationForm")
                End If
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Guid? = ItemModel.HireInformationForm
                Dim filterChanged As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.HireInformationForm, value, "HireInformationForm")
                If filterChanged Then
                    RaisePropertyChanged("HireInformationForm")
                    RaisePropertyChanged("HireInformationForm_Visible")
                    RaisePropertyChanged("HireInformationForm_HireInformationFormLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("HireInformationForm", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("HireInformationForm", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
            End If
            Return lbl
        End Get
    End Property

    Public Property HireInformationForm_IsChecked As Boolean
        Get
            Return HireInformationForm.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue is read before unchecking clears HireInformationForm, so
            ' PropertyModified below gets the state the user saw.
            Dim originalValue As Boolean = HireInformationForm.HasValue
            If value = False Then
                HireInformationForm = Nothing
            Else
                ' For this field the choice list is AvailableTortenixFormLK, and a nonzero count
                ' selects its first entry through HireInformationForm_TortenixFormLK. An empty
                ' list leads only to the message.
                If Me.AvailableTortenixFormLK.Count Then
                    HireInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
                    RaisePropertyChanged("HireInformationForm_TortenixFormLK")
                Else
                    BaseViewModel.DisplayMessage("Select " & HireInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                End If
            End If
            RaisePropertyChanged("HireInformationForm_IsChecked")
            RaisePropertyChanged("HireInformationForm_Visible")
            PropertyModified("HireInformationForm_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Valuation Then
                        If HireInformationForm Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("HireInformationForm")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("HireInformationForm_ToolTip", "Enter Hire Information Form")
            End If
            Return ttp
        End Get
    End Property

    Public ReadOnly Property HireInformationXML_Formatted() As String
        Get
            Dim val As String = ""
            ' User code may supply the formatted text. When UserGetFormattedValue reports False,
            ' the raw XML is passed through CoreFunctions.FormatXMLContent.
            If Me.UserGetFormattedValue("HireInformationXML", val) = False Then
                val = CoreFunctions.FormatXMLContent(Me.HireInformationXML)
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength:=10000, and the setter below applies no length check of its
    ''' own.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireInformationXML", MaxLength:=10000)>
    Public Property HireInformationXML() As String
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HireInformationXML
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of String)("HireInformationXML")
                End If
            Else
                Return "(HireInformationXML Value)"
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with DiscountDsc, a Nothing value is ignored, so HireInformationXML keeps its old
            ' content when a null is assigned.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim originalValue As String = ItemModel.HireInformationXML
                    Dim filterChanged As Boolean = ChangePropertyValue(Of String)(ItemModel.HireInformationXML, value, "HireInformationXML")
                    If filterChanged Then
                        RaisePropertyChanged("HireInformationXML")
                        ' HireInformationXML_Formatted is derived from this value, so it is raised
                        ' together with it.
                        RaisePropertyChanged("HireInformationXML_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("HireInformationXML", originalValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationXML_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("HireInformationXML", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("HireInformationXML", "Hire Information XML")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property HireInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Valuation Then
                        ' Comparing with "" treats Nothing and an empty string alike, so in
                        ' Valuation mode the XML field is hidden whenever it holds no text.
                        If HireInformationXML = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireInformationXML_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("HireInformationXML")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("HireInformationXML_ToolTip", "Enter Hire Information XML")
            End If
            Return ttp
        End Get
    End Property

    ''' <summary>
    ''' HireRequired raises only its own name on a change, because no formatted or lookup companion
    ''' is raised for this Boolean.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public Property HireRequired() As Boolean
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    Return ItemModel.HireRequired
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Boolean)("HireRequired")
                End If
            Else
                ' Nothing converts to False for a Boolean, so HireRequired reads False in design
                ' mode and whenever no source is available.
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim originalValue As Boolean = ItemModel.HireRequired
                Dim filterChanged As Boolean = ChangePropertyValue(Of Boolean)(ItemModel.HireRequired, value, "HireRequired")
                If filterChanged Then
                    RaisePropertyChanged("HireRequired")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("HireRequired", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireRequired_Label() As String
        Get
            Dim lbl As String = ""
            If Me.UserGetLabelDsc("HireRequired", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property HireRequired_Visible() As Boolean
        Get
            ' Hide and Show come from user code as for the other fields. Under Notspecified the
            ' result is True in every view mode, Valuation included.
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Valuation Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property HireRequired_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("HireRequired")
            If ttp = "" Then
                ttp = XperiosLanguage.GetLanguageString("HireRequired_ToolTip", "Enter Hire Required")
            End If
            Return ttp
        End Get
    End Property

    ''' <summary>
    ''' InterestSource overrides the base member, and its getter reads like the other nullable Guid
    ''' fields: design mode, then ItemModel, then the lookup view model.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public Overrides Property InterestSource() As Guid?
        Get
            If Bootstrapper.IsDesignMode = False Then
                If ItemModel IsNot Nothing Then
                    If ItemModel.InterestSource IsNot Nothing Then
                        Return ItemModel.InterestSource
                    End If
                    Return Nothing
                ElseIf LKTuitionApplicantViewModel IsNot Nothing Then
                    Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
                End If
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)

        End Set
    End Property

#End Region

End Class
