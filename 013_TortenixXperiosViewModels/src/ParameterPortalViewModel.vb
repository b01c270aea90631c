' Exposes the fields of a ParameterPortalModel record to a bound view, with one group of
' properties per field: a value property that reads and writes through ItemModel, plus _Label,
' _Visible and _ToolTip companions. Getters return fixed placeholder values when
' Bootstrapper.IsDesignMode is set, and Nothing or the type default when no ItemModel is loaded.
' Every setter sends its write through ChangePropertyValue, raises PropertyChanged only when that
' call reports a change, and then calls PropertyModified with the value captured before the write.
' Labels and tooltips prefer user-defined text and fall back to XperiosLanguage strings.
' Visibility prefers UserCodeCheckVisibility and otherwise depends on ViewMode and on whether the
' field holds a value. The DetailedMedicalForm group also links a checkbox to a Tortenix Form
' lookup, and the theme properties map the model's ThemeEnum to the integer Theme value.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ParameterPortalViewModel
    Inherits RecordCardBaseViewModel(Of ParameterPortalModel)


#Region "Model Properties"


#Region "VSEditor"

#Region " 'System' "

#Region " 'General' "



#Region "AccessRequirementSubText"

    ''' <summary>
    ''' The VSEditor attribute carries the table name, the column name and a MaxLength of 255 for
    ''' this text field. The other string fields here differ only in column name and length.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "AccessRequirementSubText",
              MaxLength:=255)>
    Public Property AccessRequirementSubText As String
        Get
            ' In design mode the getter returns fixed placeholder text, so a designer can render
            ' the field without any ItemModel loaded. No model is touched on this path.
            If Bootstrapper.IsDesignMode Then
                Return "(AccessRequirementSubText Value)"
            Else
                ' With no ItemModel the getter returns Nothing. VB string comparison treats
                ' Nothing as equal to "", so the _Visible check below then behaves as if the field
                ' were empty.
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AccessRequirementSubText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped outright, so a binding that pushes Nothing leaves the
            ' stored text unchanged. To clear the field, assign an empty string.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    ' The old value is read before ChangePropertyValue runs. Afterwards ItemModel
                    ' already holds the new text, and PropertyModified needs the value from before
                    ' the edit.
                    Dim m_OrigValue As String = ItemModel.AccessRequirementSubText
                    ' PropertyChanged is raised only when ChangePropertyValue returns True, so
                    ' writing the same text again produces no notification.
                    If Me.ChangePropertyValue(ItemModel.AccessRequirementSubText, value, "AccessRequirementSubText") Then RaisePropertyChanged("AccessRequirementSubText")
                    ' PropertyModified runs on every non-Nothing write while a model is loaded,
                    ' even when ChangePropertyValue reported no change. It receives the captured
                    ' original and True.
                    Me.PropertyModified("AccessRequirementSubText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' UserGetLabelDsc is consulted first. When it returns True, m_LabelText is returned as the
    ''' call left it. Otherwise the text comes from XperiosLanguage, keyed by the bare field name,
    ''' with an English default.
    ''' </summary>
    Public ReadOnly Property AccessRequirementSubText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("AccessRequirementSubText", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("AccessRequirementSubText", "Access Requirement Sub Text")
            End If
            Return m_LabelText
        End Get
    End Property


    ''' <summary>
    ''' Visibility is decided in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. Notspecified falls through to a ViewMode rule, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property AccessRequirementSubText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccessRequirementSubText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' Content matters only in Modify mode: a value of "" or Nothing hides
                            ' the field, while non-empty text such as "Room 4" shows it. Every
                            ' other ViewMode shows the field whatever it holds.
                            If AccessRequirementSubText = "" Then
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

    Public ReadOnly Property AccessRequirementSubText_ToolTip As String
        Get
            ' A user tooltip that is "" falls back to the localized string under the field name
            ' plus "_ToolTip". So does Nothing, since it compares equal to "". Any other user text
            ' is returned unchanged.
            Dim m_ToolTip As String = UserDefinedToolTip("AccessRequirementSubText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AccessRequirementSubText_ToolTip", "Enter Access Requirement Sub Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "AccessRequirementText"

    ''' <summary>
    ''' This field uses the same table and the same MaxLength of 255 as the sub-text field above.
    ''' Its getter, setter and companions follow the same pattern, including the dropped Nothing
    ''' write.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "AccessRequirementText",
              MaxLength:=255)>
    Public Property AccessRequirementText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccessRequirementText Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AccessRequirementText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim m_OrigValue As String = ItemModel.AccessRequirementText
                    If Me.ChangePropertyValue(ItemModel.AccessRequirementText, value, "AccessRequirementText") Then RaisePropertyChanged("AccessRequirementText")
                    Me.PropertyModified("AccessRequirementText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property AccessRequirementText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("AccessRequirementText", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("AccessRequirementText", "Access Requirement Text")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property AccessRequirementText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccessRequirementText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' The test reads the AccessRequirementText property, not ItemModel. In
                            ' design mode the placeholder text is therefore non-empty, and the
                            ' field stays visible in Modify mode.
                            If AccessRequirementText = "" Then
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

    Public ReadOnly Property AccessRequirementText_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("AccessRequirementText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AccessRequirementText_ToolTip", "Enter Access Requirement Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "AdditionalMedicalSubText"

    ''' <summary>
    ''' The column name matches the property name. The same string is the key passed to
    ''' ChangePropertyValue, PropertyModified and the label, visibility and tooltip lookups.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "AdditionalMedicalSubText",
              MaxLength:=255)>
    Public Property AdditionalMedicalSubText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalMedicalSubText Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdditionalMedicalSubText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim m_OrigValue As String = ItemModel.AdditionalMedicalSubText
                    ' Notifications use the literal property name. If the property is renamed,
                    ' these strings must change with it, or bound views will not refresh.
                    If Me.ChangePropertyValue(ItemModel.AdditionalMedicalSubText, value, "AdditionalMedicalSubText") Then RaisePropertyChanged("AdditionalMedicalSubText")
                    Me.PropertyModified("AdditionalMedicalSubText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property AdditionalMedicalSubText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("AdditionalMedicalSubText", m_LabelText) Then
                ' The label's fallback key is the field name itself, while the tooltip uses the
                ' name with a _ToolTip suffix. The two therefore never share a language entry.
                Return XperiosLanguage.GetLanguageString("AdditionalMedicalSubText", "Additional Medical Sub Text")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property AdditionalMedicalSubText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalMedicalSubText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            If AdditionalMedicalSubText = "" Then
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

    Public ReadOnly Property AdditionalMedicalSubText_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("AdditionalMedicalSubText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AdditionalMedicalSubText_ToolTip", "Enter Additional Medical Sub Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "AdditionalMedicalText"

    <VSEditor("tblParameterPortal",
              "AdditionalMedicalText",
              MaxLength:=255)>
    Public Property AdditionalMedicalText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalMedicalText Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdditionalMedicalText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' The setter runs its steps in order: Nothing guard, model guard, capture the
            ' original, conditional notify, record the modification. Capturing after
            ' ChangePropertyValue would record the new text as the original.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim m_OrigValue As String = ItemModel.AdditionalMedicalText
                    If Me.ChangePropertyValue(ItemModel.AdditionalMedicalText, value, "AdditionalMedicalText") Then RaisePropertyChanged("AdditionalMedicalText")
                    Me.PropertyModified("AdditionalMedicalText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property AdditionalMedicalText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("AdditionalMedicalText", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("AdditionalMedicalText", "Additional Medical Text")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property AdditionalMedicalText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalMedicalText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' For example, in Modify mode with this field still "", the field is
                            ' hidden. Entering any text shows it only once the view re-reads
                            ' _Visible, and this setter does not notify _Visible.
                            If AdditionalMedicalText = "" Then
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

    Public ReadOnly Property AdditionalMedicalText_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("AdditionalMedicalText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AdditionalMedicalText_ToolTip", "Enter Additional Medical Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "AgeOfResponsibilityText"

    ''' <summary>
    ''' MaxLength here is 4000, far above the 255 of the access and medical text fields. EnrolText
    ''' and FooterBandText use the same larger limit.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "AgeOfResponsibilityText",
              MaxLength:=4000)>
    Public Property AgeOfResponsibilityText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AgeOfResponsibilityText Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AgeOfResponsibilityText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' As with the other string setters, Nothing is dropped, so the model keeps its
            ' previous text rather than becoming null.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim m_OrigValue As String = ItemModel.AgeOfResponsibilityText
                    If Me.ChangePropertyValue(ItemModel.AgeOfResponsibilityText, value, "AgeOfResponsibilityText") Then RaisePropertyChanged("AgeOfResponsibilityText")
                    Me.PropertyModified("AgeOfResponsibilityText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property AgeOfResponsibilityText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("AgeOfResponsibilityText", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("AgeOfResponsibilityText", "Age Of Responsibility Text")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property AgeOfResponsibilityText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeOfResponsibilityText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' In Modify mode an AgeOfResponsibilityText of "" hides the field; in
                            ' any other mode it is shown.
                            If AgeOfResponsibilityText = "" Then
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

    Public ReadOnly Property AgeOfResponsibilityText_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("AgeOfResponsibilityText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("AgeOfResponsibilityText_ToolTip", "Enter Age Of Responsibility Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "CanSelectFromCatalog"

    ''' <summary>
    ''' Boolean fields carry only the table and column names in their VSEditor attribute, with no
    ''' MaxLength.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "CanSelectFromCatalog")>
    Public Property CanSelectFromCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.CanSelectFromCatalog
                Else
                    ' Returning Nothing from a Boolean getter yields False, so a missing ItemModel
                    ' reads the same as an unchecked value.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            ' There is no Nothing guard here, because a Boolean value is never Nothing. Every
            ' write made while a model is loaded reaches ChangePropertyValue.
            If Not ItemModel Is Nothing Then
                Dim m_OrigValue As Boolean = ItemModel.CanSelectFromCatalog
                If Me.ChangePropertyValue(ItemModel.CanSelectFromCatalog, value, "CanSelectFromCatalog") Then RaisePropertyChanged("CanSelectFromCatalog")
                Me.PropertyModified("CanSelectFromCatalog", m_OrigValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property CanSelectFromCatalog_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("CanSelectFromCatalog", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("CanSelectFromCatalog", "Can Select From Catalog")
            End If
            Return m_LabelText
        End Get
    End Property

    Public ReadOnly Property CanSelectFromCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CanSelectFromCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This ViewMode select has only Case Else. When user code does not decide, the
                    ' field is shown in every mode, including Modify with a value of False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CanSelectFromCatalog_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("CanSelectFromCatalog")
            ' The fallback tooltip uses the same "Enter ..." wording as the text fields, even
            ' though this value is a Boolean.
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("CanSelectFromCatalog_ToolTip", "Enter Can Select From Catalog")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "DetailedMedicalForm"

    ''' <summary>
    ''' The field holds an optional Guid. HasValue, not an empty-string test, is what the checkbox
    ''' and visibility logic below depend on.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "DetailedMedicalForm")>
    Public Property DetailedMedicalForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    ' An empty nullable from the model comes back as Nothing, and a set one is
                    ' passed through as is.
                    If ItemModel.DetailedMedicalForm.HasValue Then
                        Return ItemModel.DetailedMedicalForm
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, this one has no guard on value. Assigning Nothing clears
            ' the form link, which is how DetailedMedicalForm_IsChecked unchecks.
            If Not ItemModel Is Nothing Then
                Dim m_OrigValue As Guid? = ItemModel.DetailedMedicalForm
                ' A real change also notifies DetailedMedicalForm_Visible, whose Modify-mode
                ' result depends on HasValue. It notifies
                ' DetailedMedicalForm_DetailedMedicalFormLK as well, so views bound to these names
                ' re-read them.
                If Me.ChangePropertyValue(ItemModel.DetailedMedicalForm, value, "DetailedMedicalForm") Then
                    RaisePropertyChanged("DetailedMedicalForm")
                    RaisePropertyChanged("DetailedMedicalForm_Visible")
                    RaisePropertyChanged("DetailedMedicalForm_DetailedMedicalFormLK")
                End If
                Me.PropertyModified("DetailedMedicalForm", m_OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DetailedMedicalForm_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("DetailedMedicalForm", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("DetailedMedicalForm", "Detailed Medical Form")
            End If
            Return m_LabelText
        End Get
    End Property
    ''' <summary>
    ''' This private field holds a single LKTortenixFormViewModel for the DetailedMedicalForm group.
    ''' </summary>
    Private m_DetailedMedicalForm_TortenixFormLK As LKTortenixFormViewModel


    ''' <summary>
    ''' IsChecked has no storage of its own. It reads DetailedMedicalForm.HasValue, so the checkbox
    ''' always mirrors whether a form Guid is set.
    ''' </summary>
    Public Property DetailedMedicalForm_IsChecked As Boolean
        Get
            Return DetailedMedicalForm.HasValue
        End Get
        Set
            ' The previous checked state is taken as HasValue before anything changes, so
            ' PropertyModified can be given the Boolean from before this assignment.
            Dim m_OrigValue = DetailedMedicalForm.HasValue
            ' Unchecking clears DetailedMedicalForm through its setter. That setter raises the
            ' form notifications and records its own PropertyModified.
            If Not value Then
                DetailedMedicalForm = Nothing
            Else
                ' With an empty AvailableTortenixFormLK, checking only shows a message whose title
                ' is built from the field's label. DetailedMedicalForm stays unset, so IsChecked
                ' still reads False.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & DetailedMedicalForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' Checking takes the first entry of AvailableTortenixFormLK as the lookup
                    ' selection and notifies the view of it.
                    DetailedMedicalForm_TortenixFormLK = AvailableTortenixFormLK.Item(0)
                    RaisePropertyChanged("DetailedMedicalForm_TortenixFormLK")
                End If
            End If
            ' These notifications are raised on every path, including the empty-list one. A bound
            ' checkbox then re-reads HasValue and drops back to unchecked if no form was set.
            RaisePropertyChanged("DetailedMedicalForm_IsChecked")
            RaisePropertyChanged("DetailedMedicalForm_Visible")
            ' The change is recorded under the IsChecked name, with the earlier HasValue as the
            ' original. This is separate from any PropertyModified that the DetailedMedicalForm
            ' setter records.
            Me.PropertyModified("DetailedMedicalForm_IsChecked", m_OrigValue, True)
        End Set
    End Property

    Public ReadOnly Property DetailedMedicalForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DetailedMedicalForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' In Modify mode, visibility follows HasValue: a set Guid shows the
                            ' field and Nothing hides it.
                            If Not DetailedMedicalForm.HasValue Then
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

    Public ReadOnly Property DetailedMedicalForm_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("DetailedMedicalForm")
            ' An empty user tooltip falls back to the "DetailedMedicalForm_ToolTip" language
            ' entry.
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("DetailedMedicalForm_ToolTip", "Enter Detailed Medical Form")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "EnrolPageTitle"

    ''' <summary>
    ''' MaxLength here is 250, five less than the 255 used by the access and medical text fields.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "EnrolPageTitle",
              MaxLength:=250)>
    Public Property EnrolPageTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnrolPageTitle Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.EnrolPageTitle
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    ' The original title is captured before the change, so PropertyModified can
                    ' compare it with the new text.
                    Dim m_OrigValue As String = ItemModel.EnrolPageTitle
                    If Me.ChangePropertyValue(ItemModel.EnrolPageTitle, value, "EnrolPageTitle") Then RaisePropertyChanged("EnrolPageTitle")
                    Me.PropertyModified("EnrolPageTitle", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property EnrolPageTitle_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("EnrolPageTitle", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("EnrolPageTitle", "Enrol Page Title")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property EnrolPageTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnrolPageTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' In Modify mode a title of "" or Nothing hides the field.
                            If EnrolPageTitle = "" Then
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

    Public ReadOnly Property EnrolPageTitle_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("EnrolPageTitle")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("EnrolPageTitle_ToolTip", "Enter Enrol Page Title")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "EnrolText"

    ''' <summary>
    ''' MaxLength here is 4000, the same as AgeOfResponsibilityText and FooterBandText.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "EnrolText",
              MaxLength:=4000)>
    Public Property EnrolText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EnrolText Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.EnrolText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing writes are dropped. To clear the enrol text, assign "".
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim m_OrigValue As String = ItemModel.EnrolText
                    If Me.ChangePropertyValue(ItemModel.EnrolText, value, "EnrolText") Then RaisePropertyChanged("EnrolText")
                    Me.PropertyModified("EnrolText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property EnrolText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("EnrolText", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("EnrolText", "Enrol Text")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property EnrolText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnrolText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' For example, in Modify mode EnrolText "Welcome" keeps the field
                            ' visible, while "" hides it until text is present.
                            If EnrolText = "" Then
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

    Public ReadOnly Property EnrolText_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("EnrolText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("EnrolText_ToolTip", "Enter Enrol Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "FilterSchoolsByTown"

    ''' <summary>
    ''' This Boolean follows the same pattern as CanSelectFromCatalog: no MaxLength, no Nothing
    ''' guard on write, and False when no model is loaded.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "FilterSchoolsByTown")>
    Public Property FilterSchoolsByTown As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.FilterSchoolsByTown
                Else
                    ' When no ItemModel is present, Nothing converts to False here.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            If Not ItemModel Is Nothing Then
                Dim m_OrigValue As Boolean = ItemModel.FilterSchoolsByTown
                ' PropertyChanged is raised only on a real change, while PropertyModified on the
                ' next line runs on every write made with a model loaded.
                If Me.ChangePropertyValue(ItemModel.FilterSchoolsByTown, value, "FilterSchoolsByTown") Then RaisePropertyChanged("FilterSchoolsByTown")
                Me.PropertyModified("FilterSchoolsByTown", m_OrigValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property FilterSchoolsByTown_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("FilterSchoolsByTown", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("FilterSchoolsByTown", "Filter Schools By Town")
            End If
            Return m_LabelText
        End Get
    End Property

    Public ReadOnly Property FilterSchoolsByTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterSchoolsByTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code decision the field is shown in every ViewMode. A False
                    ' value never hides it, unlike an empty string in the text fields.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterSchoolsByTown_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("FilterSchoolsByTown")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("FilterSchoolsByTown_ToolTip", "Enter Filter Schools By Town")
            Return m_ToolTip
        End Get
    End Property
#End Region

#Region "FooterBandText"

    ''' <summary>
    ''' The footer band text uses a MaxLength of 4000.
    ''' </summary>
    <VSEditor("tblParameterPortal",
              "FooterBandText",
              MaxLength:=4000)>
    Public Property FooterBandText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FooterBandText Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.FooterBandText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim m_OrigValue As String = ItemModel.FooterBandText
                    ' A repeated identical value does not raise PropertyChanged.
                    If Me.ChangePropertyValue(ItemModel.FooterBandText, value, "FooterBandText") Then RaisePropertyChanged("FooterBandText")
                    Me.PropertyModified("FooterBandText", m_OrigValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property FooterBandText_Label As String
        Get
            Dim m_LabelText As String = ""
            If Not UserGetLabelDsc("FooterBandText", m_LabelText) Then
                Return XperiosLanguage.GetLanguageString("FooterBandText", "Footer Band Text")
            End If
            Return m_LabelText
        End Get
    End Property


    Public ReadOnly Property FooterBandText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FooterBandText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Modify
                            ' In Modify mode an empty FooterBandText hides the field; any text
                            ' shows it.
                            If FooterBandText = "" Then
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

    Public ReadOnly Property FooterBandText_ToolTip As String
        Get
            Dim m_ToolTip As String = UserDefinedToolTip("FooterBandText")
            If m_ToolTip = "" Then Return XperiosLanguage.GetLanguageString("FooterBandText_ToolTip", "Enter Footer Band Text")
            Return m_ToolTip
        End Get
    End Property
#End Region

#End Region
#End Region
#End Region
#End Region

#Region "Other Properties"
#Region "Header"
    ''' <summary>
    ''' Private fields of the view model that hold header media content as raw bytes.
    ''' </summary>
    Private m_HeaderMediaData As Byte()
    ''' <summary>
    ''' This field holds the content type string for the header media bytes.
    ''' </summary>
    Private m_HeaderContentType As String

#End Region
#Region "FilterSchoolsByTown"
    ''' <summary>
    ''' A private list of LKTortenixFormViewModel entries, declared under the FilterSchoolsByTown
    ''' region.
    ''' </summary>
    Private _TortenixFormLK As List(Of LKTortenixFormViewModel)

    ''' <summary>
    ''' A private string kept apart from the model's AgeOfResponsibilityText.
    ''' </summary>
    Private m_AgeOfResponsibilityText_ForView As String

#End Region

#Region "Theme"

    ''' <summary>
    ''' The list of theme entries is rebuilt from CoreFunctions.GetEnumList on every read, then
    ''' ordered by display text rather than by enum value. Callers therefore get a fresh,
    ''' alphabetically sorted sequence each time.
    ''' </summary>
    Public ReadOnly Property ThemeEnums As IEnumerable(Of KeyValuePair(Of ParameterPortalModel.ThemeEnum, String))
        Get
            Dim m_List As List(Of KeyValuePair(Of ParameterPortalModel.ThemeEnum, String)) = CoreFunctions.GetEnumList(Of ParameterPortalModel.ThemeEnum)()
            Return m_List.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' The selection is derived from the integer Theme rather than stored. The getter looks up the
    ''' entry whose key converts to the same integer, and the setter writes that integer back.
    ''' </summary>
    Public Property SelectedTheme As KeyValuePair(Of ParameterPortalModel.ThemeEnum, String)
        Get
            ' For example, if Theme holds 2, the entry whose key converts to 2 is returned. If
            ' Theme has no value or nothing matches, FirstOrDefault returns a default pair whose
            ' key is the enum's zero value and whose text is Nothing.
            Return ThemeEnums.Where(Function(x) Theme.HasValue AndAlso CInt(x.Key) = Theme.Value).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of ParameterPortalModel.ThemeEnum, String))
            ' Only the integer of the key is stored. Assigning a default pair therefore writes 0
            ' to Theme rather than clearing it.
            Theme = CInt(value.Key)
        End Set
    End Property

#End Region

#Region "HTML Save"

    ''' <summary>
    ''' A private Boolean flag under the HTML Save region.
    ''' </summary>
    Private m_HTMLSave As Boolean

#End Region

#Region "FooterHTML"

    ''' <summary>
    ''' These fields hold the footer HTML text and a flag marking it as modified.
    ''' </summary>
    Private m_FooterHTML As String
    Private m_FooterHTMLModified As Boolean

#End Region
#End Region

End Class
