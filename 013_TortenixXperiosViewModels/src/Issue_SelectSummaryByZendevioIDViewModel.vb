Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports System.Threading


''' <summary>
''' Row view model for one issue inside an Issue_SelectSummaryByZendevioIDViewModelCollection. The
''' model is stored in the base ItemModelBase. Each field has a value property plus _Label, _Visible
''' and _ToolTip companions. Nullable fields also get _IsChecked, and dates get _Formatted.
''' </summary>
Public Class Issue_SelectSummaryByZendevioIDViewModel
    Inherits ListItemBaseViewModel

#Region " Parent ViewModel "

    Public ReadOnly Property ParentCollection() As Issue_SelectSummaryByZendevioIDViewModelCollection
        Get
            ' CType gives Nothing when no parent collection was set, which is the case in design
            ' mode because the constructor skips it. It throws if the base holds a collection of
            ' another type.
            Return CType(MyBase.ParentListCollection, Issue_SelectSummaryByZendevioIDViewModelCollection)
        End Get
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Shadows the base ItemModel with the concrete model type. The only storage is ItemModelBase,
    ''' so setting either property changes what both return.
    ''' </summary>
    Public Shadows Property ItemModel() As Issue_SelectSummaryByZendevioIDModel
        Get
            ' DirectCast throws InvalidCastException if ItemModelBase holds another model type.
            ' Nothing passes through as Nothing, and every accessor below checks for that.
            Return DirectCast(ItemModelBase, Issue_SelectSummaryByZendevioIDModel)
        End Get
        Set(value As Issue_SelectSummaryByZendevioIDModel)
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' Display / Edit the Allocated To Contact ID
    ''' </summary>
    <VSEditor("tblIssue", "AllocatedToContactID")>
    Public Property AllocatedToContactID() As System.Guid?
        Get
            ' The designer check comes before the model check, so design mode always shows sample
            ' data, even after a model has been assigned.
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.AllocatedToContactID.HasValue Then
                        Return ItemModel.AllocatedToContactID
                    Else
                        ' An empty value and a missing model both read as Nothing, so callers
                        ' cannot tell them apart.
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid?)
            ' With no model the assignment is dropped silently: no events are raised and no
            ' modified flags are set.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified can
                ' report what was replaced.
                Dim AllocatedToContactIDold As System.Guid? = ItemModel.AllocatedToContactID
                If ChangePropertyValue(Of System.Guid?)(ItemModel.AllocatedToContactID, Value, "AllocatedToContactID") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("AllocatedToContactID")
                    ' In View mode visibility depends on whether a value is present, so the
                    ' _Visible binding is refreshed together with the value.
                    RaisePropertyChanged("AllocatedToContactID_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                ' These flags are set outside the ChangePropertyValue check. Assigning the value
                ' the field already holds still marks the model, the row and an attached parent as
                ' modified. Only attached rows push the flag to the collection.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("AllocatedToContactID", AllocatedToContactIDold, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup order: a user customisation first, then the language string keyed by the
    ''' property name, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_Label() As String
        Get
            Dim CaptionLabel As String = ""
            ' CaptionLabel is only trusted when UserGetLabelDsc returns True. Otherwise it is
            ' overwritten from the language table.
            If Not UserGetLabelDsc("AllocatedToContactID", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("AllocatedToContactID", "Allocated To Contact ID")
            End If
            Return CaptionLabel
        End Get
    End Property


    ''' <summary>
    ''' Checked means a value is present. The setter goes through AllocatedToContactID, so it
    ''' inherits that property's events and modified flags.
    ''' </summary>
    Public Property [AllocatedToContactID_IsChecked]() As [Boolean]
        Get
            Return AllocatedToContactID IsNot Nothing
        End Get
        Set(value As [Boolean])
            ' Captured before the assignment, so PropertyModified receives the prior checked state
            ' rather than the new one.
            Dim currentlyChecked = AllocatedToContactID.HasValue
            If Not value Then
                AllocatedToContactID = Nothing
            Else
                AllocatedToContactID = Nothing
            End If
            ' These are raised on every set, even when the value was already Nothing and the
            ' setter below changed nothing.
            RaisePropertyChanged("AllocatedToContactID_IsChecked")
            RaisePropertyChanged("AllocatedToContactID_Visible")
            PropertyModified("AllocatedToContactID_IsChecked", currentlyChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' Shared visibility rule. A user-code result of VisibleTrue or VisibleFalse wins outright.
    ''' Under VisibleNormal, an empty value is hidden only in View mode, and Edit and Add modes show
    ''' every field. Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property [AllocatedToContactID_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    ' The local has the same name as the member; it holds a snapshot of
                    ' Me.ViewMode for this one evaluation.
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If Not AllocatedToContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                ' Any result other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User-defined tooltip text wins. The fallback is "Enter " plus the raw property name, and it
    ''' is not passed through XperiosLanguage, so it is never localised.
    ''' </summary>
    Public ReadOnly Property AllocatedToContactID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AllocatedToContactID")
            If ToolTip = "" Then
                ' An empty user tooltip counts as none. In VB a Nothing result also compares equal
                ' to "", so it falls back here too.
                ToolTip = "Enter AllocatedToContactID"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Allocated To
    ''' </summary>
    <VSEditor("", "AllocatedToDsc", MaxLength:=61)>
    Public Property AllocatedToDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(AllocatedToDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AllocatedToDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Nothing is ignored before the model check. A string field can never be set to
            ' Nothing through this property, and no events are raised; assign "" to blank it.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Same setter order as AllocatedToContactID: capture, change, notify, flag, then
                ' report the old value.
                Dim AllocatedToDscold As String = ItemModel.AllocatedToDsc
                If ChangePropertyValue(Of String)(ItemModel.AllocatedToDsc, Value, "AllocatedToDsc") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("AllocatedToDsc")
                    ' The View-mode visibility of this field depends on the text being empty, so
                    ' it is refreshed with the value.
                    RaisePropertyChanged("AllocatedToDsc_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("AllocatedToDsc", AllocatedToDscold, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lookup order as AllocatedToContactID_Label.
    ''' </summary>
    Public ReadOnly Property AllocatedToDsc_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("AllocatedToDsc", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("AllocatedToDsc", "Allocated To")
            End If
            Return CaptionLabel
        End Get
    End Property


    ''' <summary>
    ''' Same rule as AllocatedToContactID_Visible, with empty text counting as no value.
    ''' </summary>
    Public ReadOnly Property [AllocatedToDsc_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllocatedToDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    ' A VB string comparison with "" treats Nothing as equal, so both Nothing and
                    ' empty text hide the field in View mode, including when there is no model.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If AllocatedToDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same fallback pattern as AllocatedToContactID_ToolTip.
    ''' </summary>
    Public ReadOnly Property AllocatedToDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AllocatedToDsc")
            If ToolTip = "" Then
                ToolTip = "Enter AllocatedToDsc"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Contact ID
    ''' </summary>
    <VSEditor("", "ContactID")>
    Public Property ContactID() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same null handling as AllocatedToContactID: an empty value and a missing model
                ' both read as Nothing.
                If ItemModel IsNot Nothing Then
                    If ItemModel.ContactID.HasValue Then
                        Return ItemModel.ContactID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim ContactIDold As System.Guid? = ItemModel.ContactID
                ' Same setter pattern as AllocatedToContactID; ContactID_Visible is refreshed
                ' because View mode hides an empty ContactID.
                If ChangePropertyValue(Of System.Guid?)(ItemModel.ContactID, Value, "ContactID") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("ContactID", ContactIDold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("ContactID", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return CaptionLabel
        End Get
    End Property


    ''' <summary>
    ''' Same checkbox pattern as AllocatedToContactID_IsChecked, built on ContactID.
    ''' </summary>
    Public Property [ContactID_IsChecked]() As [Boolean]
        Get
            Return ContactID IsNot Nothing
        End Get
        Set(value As [Boolean])
            ' Read before the assignment so the reported old state is the prior one.
            Dim currentlyChecked = ContactID.HasValue
            If Not value Then
                ContactID = Nothing
            Else
                ContactID = Nothing
            End If
            RaisePropertyChanged("ContactID_IsChecked")
            RaisePropertyChanged("ContactID_Visible")
            PropertyModified("ContactID_IsChecked", currentlyChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' Same rule as AllocatedToContactID_Visible, keyed on ContactID.HasValue.
    ''' </summary>
    Public ReadOnly Property [ContactID_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If Not ContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ContactID")
            If ToolTip = "" Then
                ToolTip = "Enter ContactID"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Area Identifier
    ''' </summary>
    <VSEditor("tblIssue", "IssueArea")>
    Public Property IssueArea() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueArea
                Else
                    ' Guid is a value type, so Nothing here converts to its default rather than a
                    ' null.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim IssueAreaold As System.Guid = ItemModel.IssueArea
                ' Only IssueArea is raised: IssueArea_Visible does not depend on the value, so
                ' there is nothing else to refresh.
                If ChangePropertyValue(Of System.Guid)(ItemModel.IssueArea, Value, "IssueArea") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueArea")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueArea", IssueAreaold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueArea_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueArea", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueArea_Visible]() As Boolean
        Get
            ' IssueArea has no empty test: both mode branches below return True.
            Select Case UserCodeCheckVisibility("IssueArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    ' Under VisibleNormal this field is shown in every mode, whatever value it
                    ' holds.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        Return True
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueArea_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueArea")
            If ToolTip = "" Then
                ToolTip = "Enter IssueArea"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Enter Reference Data Entry Codeset Summary
    ''' </summary>
    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
    Public Property IssueAreaDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(IssueAreaDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueAreaDsc
                Else
                    ' Reads as Nothing without a model, and the View-mode visibility test then
                    ' treats it as empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Same Nothing guard as AllocatedToDsc; "" is the only way to blank the text.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim IssueAreaDscold As String = ItemModel.IssueAreaDsc
                If ChangePropertyValue(Of String)(ItemModel.IssueAreaDsc, Value, "IssueAreaDsc") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueAreaDsc")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueAreaDsc", IssueAreaDscold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueAreaDsc_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueAreaDsc", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueAreaDsc_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToDsc_Visible: Nothing and "" both hide in View mode.
            Select Case UserCodeCheckVisibility("IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueAreaDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueAreaDsc")
            If ToolTip = "" Then
                ToolTip = "Enter IssueAreaDsc"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Classification for Reference Data
    ''' </summary>
    <VSEditor("tblIssue", "IssueClassification")>
    Public Property IssueClassification() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same null handling as AllocatedToContactID.
                If ItemModel IsNot Nothing Then
                    If ItemModel.IssueClassification.HasValue Then
                        Return ItemModel.IssueClassification
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim IssueClassificationold As System.Guid? = ItemModel.IssueClassification
                ' Same setter pattern as AllocatedToContactID, including the _Visible refresh.
                If ChangePropertyValue(Of System.Guid?)(ItemModel.IssueClassification, Value, "IssueClassification") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueClassification")
                    RaisePropertyChanged("IssueClassification_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueClassification", IssueClassificationold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueClassification_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueClassification", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
            End If
            Return CaptionLabel
        End Get
    End Property


    ''' <summary>
    ''' Same checkbox pattern as AllocatedToContactID_IsChecked, built on IssueClassification.
    ''' </summary>
    Public Property [IssueClassification_IsChecked]() As [Boolean]
        Get
            Return IssueClassification IsNot Nothing
        End Get
        Set(value As [Boolean])
            ' Read before the assignment so the reported old state is the prior one.
            Dim currentlyChecked = IssueClassification.HasValue
            If Not value Then
                IssueClassification = Nothing
            Else
                IssueClassification = Nothing
            End If
            RaisePropertyChanged("IssueClassification_IsChecked")
            RaisePropertyChanged("IssueClassification_Visible")
            PropertyModified("IssueClassification_IsChecked", currentlyChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' Same rule as AllocatedToContactID_Visible, keyed on IssueClassification.HasValue.
    ''' </summary>
    Public ReadOnly Property [IssueClassification_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueClassification")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If Not IssueClassification.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueClassification_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueClassification")
            If ToolTip = "" Then
                ToolTip = "Enter IssueClassification"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Enter Reference Data Entry Codeset Summary
    ''' </summary>
    <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
    Public Property IssueClassificationDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(IssueClassificationDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueClassificationDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Same Nothing guard as AllocatedToDsc.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim IssueClassificationDscold As String = ItemModel.IssueClassificationDsc
                If ChangePropertyValue(Of String)(ItemModel.IssueClassificationDsc, Value, "IssueClassificationDsc") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueClassificationDsc")
                    ' The visibility of this text depends on it being empty, so it is refreshed
                    ' with the value.
                    RaisePropertyChanged("IssueClassificationDsc_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueClassificationDsc", IssueClassificationDscold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueClassificationDsc_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueClassificationDsc", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueClassificationDsc_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToDsc_Visible.
            Select Case UserCodeCheckVisibility("IssueClassificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueClassificationDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueClassificationDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueClassificationDsc")
            If ToolTip = "" Then
                ToolTip = "Enter IssueClassificationDsc"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Date Time
    ''' </summary>
    <VSEditor("tblIssue", "IssueDateTime")>
    Public Property IssueDateTime() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueDateTime
                Else
                    ' Nothing for a DateTime becomes DateTime.MinValue, which
                    ' IssueDateTime_Visible treats as empty, so a missing model hides the date in
                    ' View mode.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim IssueDateTimeold As DateTime = ItemModel.IssueDateTime
                If ChangePropertyValue(Of DateTime)(ItemModel.IssueDateTime, Value, "IssueDateTime") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueDateTime")
                    ' The formatted text is derived from this value, so its binding is refreshed
                    ' together with it.
                    RaisePropertyChanged("IssueDateTime_Formatted")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueDateTime", IssueDateTimeold, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text for the date. A user formatter wins. Otherwise the pattern is a two-digit day,
    ''' the month abbreviation and a two-digit year, joined by hyphens.
    ''' </summary>
    Public ReadOnly Property IssueDateTime_Formatted() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetFormattedValue("IssueDateTime", CaptionLabel) Then 'Firstly see if any user customisation exists
                ' Uses CurrentUICulture, not CurrentCulture, so the month abbreviation follows the
                ' UI language. There is no MinValue check here, so an empty date still formats as
                ' text.
                CaptionLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueDateTime)
            End If
            Return CaptionLabel
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueDateTime", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueDateTime", "Issue Date Time")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueDateTime_Visible]() As Boolean
        Get
            ' Same rule as the other fields, with DateTime.MinValue counting as no date.
            Select Case UserCodeCheckVisibility("IssueDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    ' In View mode the field hides only for DateTime.MinValue, the value a missing
                    ' model also produces.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueDateTime = DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueDateTime_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueDateTime")
            If ToolTip = "" Then
                ToolTip = "Enter IssueDateTime"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Identifier
    ''' </summary>
    <VSEditor("tblIssue", "IssueID")>
    Public Property IssueID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueID
                Else
                    ' As with IssueArea, Nothing converts to the Guid default rather than a null.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim IssueIDold As System.Guid = ItemModel.IssueID
                ' Only IssueID is raised: its visibility does not depend on the value.
                If ChangePropertyValue(Of System.Guid)(ItemModel.IssueID, Value, "IssueID") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueID")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueID", IssueIDold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueID_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueID", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueID", "Issue ID")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueID_Visible]() As Boolean
        Get
            ' Same as IssueArea_Visible: under VisibleNormal it is shown in every mode.
            Select Case UserCodeCheckVisibility("IssueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        Return True
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueID")
            If ToolTip = "" Then
                ToolTip = "Enter IssueID"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Number
    ''' </summary>
    <VSEditor("tblIssue", "IssueNo")>
    Public Property IssueNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueNo
                Else
                    ' Nothing for an Integer becomes 0. IssueNo_Visible treats 0 as empty, so a
                    ' missing model hides the number in View mode, and a stored number of 0 is
                    ' hidden the same way.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim IssueNoold As Integer = ItemModel.IssueNo
                ' Only IssueNo is raised, although IssueNo_Visible reads this value.
                If ChangePropertyValue(Of Integer)(ItemModel.IssueNo, Value, "IssueNo") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueNo")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueNo", IssueNoold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueNo_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueNo", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueNo", "Issue No")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueNo_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    ' In View mode the number is hidden only when it is 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueNo_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueNo")
            If ToolTip = "" Then
                ToolTip = "Enter IssueNo"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Severity Identifier
    ''' </summary>
    <VSEditor("tblIssue", "IssueSeverity")>
    Public Property IssueSeverity() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueSeverity
                Else
                    ' Nothing converts to the Guid default here, as with IssueArea.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim IssueSeverityold As System.Guid = ItemModel.IssueSeverity
                ' Only IssueSeverity is raised: IssueSeverity_Visible ignores the value.
                If ChangePropertyValue(Of System.Guid)(ItemModel.IssueSeverity, Value, "IssueSeverity") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueSeverity")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueSeverity", IssueSeverityold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverity_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueSeverity", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueSeverity_Visible]() As Boolean
        Get
            ' Same as IssueArea_Visible: under VisibleNormal it is shown in every mode.
            Select Case UserCodeCheckVisibility("IssueSeverity")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        Return True
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueSeverity")
            If ToolTip = "" Then
                ToolTip = "Enter IssueSeverity"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Severities
    ''' </summary>
    <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
    Public Property IssueSeverityDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(IssueSeverityDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueSeverityDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Same Nothing guard as AllocatedToDsc.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim IssueSeverityDscold As String = ItemModel.IssueSeverityDsc
                If ChangePropertyValue(Of String)(ItemModel.IssueSeverityDsc, Value, "IssueSeverityDsc") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueSeverityDsc")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueSeverityDsc", IssueSeverityDscold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSeverityDsc_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueSeverityDsc", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueSeverityDsc_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToDsc_Visible.
            Select Case UserCodeCheckVisibility("IssueSeverityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueSeverityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueSeverityDsc")
            If ToolTip = "" Then
                ToolTip = "Enter IssueSeverityDsc"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Status. Code - O = Open, C = Closed
    ''' </summary>
    <VSEditor("tblIssue", "IssueStatus", MaxLength:=1)>
    Public Property IssueStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(IssueStatus Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueStatus
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Same Nothing guard. The setter does no length or code check; it stores whatever
            ' string it receives.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim IssueStatusold As String = ItemModel.IssueStatus
                If ChangePropertyValue(Of String)(ItemModel.IssueStatus, Value, "IssueStatus") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueStatus")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueStatus", IssueStatusold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueStatus_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueStatus", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueStatus", "Issue Status")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueStatus_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToDsc_Visible: Nothing and "" both hide in View mode.
            Select Case UserCodeCheckVisibility("IssueStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueStatus_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueStatus")
            If ToolTip = "" Then
                ToolTip = "Enter IssueStatus"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Summary
    ''' </summary>
    <VSEditor("tblIssue", "IssueSummary", MaxLength:=100)>
    Public Property IssueSummary() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(IssueSummary Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueSummary
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Same Nothing guard as AllocatedToDsc.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim IssueSummaryold As String = ItemModel.IssueSummary
                If ChangePropertyValue(Of String)(ItemModel.IssueSummary, Value, "IssueSummary") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueSummary")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueSummary", IssueSummaryold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueSummary_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueSummary", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueSummary_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToDsc_Visible.
            Select Case UserCodeCheckVisibility("IssueSummary")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueSummary = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSummary_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueSummary")
            If ToolTip = "" Then
                ToolTip = "Enter IssueSummary"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Team
    ''' </summary>
    <VSEditor("tblIssue", "IssueTeam")>
    Public Property IssueTeam() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same null handling as AllocatedToContactID.
                If ItemModel IsNot Nothing Then
                    If ItemModel.IssueTeam.HasValue Then
                        Return ItemModel.IssueTeam
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim IssueTeamold As System.Guid? = ItemModel.IssueTeam
                ' Same setter pattern as AllocatedToContactID, including the _Visible refresh.
                If ChangePropertyValue(Of System.Guid?)(ItemModel.IssueTeam, Value, "IssueTeam") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueTeam")
                    RaisePropertyChanged("IssueTeam_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueTeam", IssueTeamold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueTeam_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueTeam", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return CaptionLabel
        End Get
    End Property


    ''' <summary>
    ''' Same checkbox pattern as AllocatedToContactID_IsChecked, built on IssueTeam.
    ''' </summary>
    Public Property [IssueTeam_IsChecked]() As [Boolean]
        Get
            Return IssueTeam IsNot Nothing
        End Get
        Set(value As [Boolean])
            ' Read before the assignment so the reported old state is the prior one.
            Dim currentlyChecked = IssueTeam.HasValue
            If Not value Then
                IssueTeam = Nothing
            Else
                IssueTeam = Nothing
            End If
            RaisePropertyChanged("IssueTeam_IsChecked")
            RaisePropertyChanged("IssueTeam_Visible")
            PropertyModified("IssueTeam_IsChecked", currentlyChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' Same rule as AllocatedToContactID_Visible, keyed on IssueTeam.HasValue.
    ''' </summary>
    Public ReadOnly Property [IssueTeam_Visible]() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If Not IssueTeam.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueTeam_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueTeam")
            If ToolTip = "" Then
                ToolTip = "Enter IssueTeam"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Issue Team summaries
    ''' </summary>
    <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)>
    Public Property IssueTeamDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return "(IssueTeamDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.IssueTeamDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As String)
            ' Same Nothing guard as AllocatedToDsc.
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim IssueTeamDscold As String = ItemModel.IssueTeamDsc
                If ChangePropertyValue(Of String)(ItemModel.IssueTeamDsc, Value, "IssueTeamDsc") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("IssueTeamDsc")
                    ' The visibility of this text depends on it being empty, so it is refreshed
                    ' with the value.
                    RaisePropertyChanged("IssueTeamDsc_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("IssueTeamDsc", IssueTeamDscold, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IssueTeamDsc_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("IssueTeamDsc", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [IssueTeamDsc_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToDsc_Visible.
            Select Case UserCodeCheckVisibility("IssueTeamDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If IssueTeamDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueTeamDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("IssueTeamDsc")
            If ToolTip = "" Then
                ToolTip = "Enter IssueTeamDsc"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Last Update Date Time
    ''' </summary>
    <VSEditor("tblIssue", "LastUpdateDateTime")>
    Public Property LastUpdateDateTime() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastUpdateDateTime
                Else
                    ' As with IssueDateTime, a missing model reads as DateTime.MinValue.
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim LastUpdateDateTimeold As DateTime = ItemModel.LastUpdateDateTime
                If ChangePropertyValue(Of DateTime)(ItemModel.LastUpdateDateTime, Value, "LastUpdateDateTime") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("LastUpdateDateTime")
                    ' The formatted text is derived from this value, so its binding is refreshed
                    ' together with it.
                    RaisePropertyChanged("LastUpdateDateTime_Formatted")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("LastUpdateDateTime", LastUpdateDateTimeold, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same format and culture as IssueDateTime_Formatted, and likewise no MinValue check.
    ''' </summary>
    Public ReadOnly Property LastUpdateDateTime_Formatted() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetFormattedValue("LastUpdateDateTime", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastUpdateDateTime)
            End If
            Return CaptionLabel
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("LastUpdateDateTime", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
            End If
            Return CaptionLabel
        End Get
    End Property


    Public ReadOnly Property [LastUpdateDateTime_Visible]() As Boolean
        Get
            ' Same rule as IssueDateTime_Visible: only DateTime.MinValue counts as no date.
            Select Case UserCodeCheckVisibility("LastUpdateDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If LastUpdateDateTime = DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LastUpdateDateTime")
            If ToolTip = "" Then
                ToolTip = "Enter LastUpdateDateTime"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display / Edit the Resolved Date
    ''' </summary>
    <VSEditor("tblIssue", "ResolvedDate")>
    Public Property ResolvedDate() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                'DesignMode - Set test data
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ResolvedDate.HasValue Then
                        ' A nullable date, so an unresolved issue reads as Nothing rather than
                        ' MinValue.
                        Return ItemModel.ResolvedDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(Value As Nullable(Of DateTime))
            If ItemModel IsNot Nothing Then
                Dim ResolvedDateold As Nullable(Of DateTime) = ItemModel.ResolvedDate
                ' All three bindings below are derived from this value: the formatted text, the
                ' visibility and the value itself.
                If ChangePropertyValue(Of Nullable(Of DateTime))(ItemModel.ResolvedDate, Value, "ResolvedDate") Then
                    'Raise `Property Changed` Event for Current Property
                    RaisePropertyChanged("ResolvedDate")
                    RaisePropertyChanged("ResolvedDate_Formatted")
                    RaisePropertyChanged("ResolvedDate_Visible")
                End If
                'Notify the Model that the Property has been Modified - ItemModel.MarkAsModified()

                'Notify the Parent View Model that the Property has been Modified - ParentCollection.Modified = True
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                'Raise an Event for the Owner of the View to update any Visual Aspects of any related ViewModels
                PropertyModified("ResolvedDate", ResolvedDateold, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user formatter wins. Otherwise an empty date gives "", so an unresolved issue shows a
    ''' blank cell.
    ''' </summary>
    Public ReadOnly Property ResolvedDate_Formatted() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetFormattedValue("ResolvedDate", CaptionLabel) Then 'Firstly see if any user customisation exists
                If ResolvedDate IsNot Nothing Then
                    ' A Nullable that has a value boxes as a plain DateTime, so the custom pattern
                    ' applies to it as it does for the non-nullable dates.
                    CaptionLabel = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResolvedDate)
                End If
            End If
            Return CaptionLabel
        End Get
    End Property

    Public ReadOnly Property ResolvedDate_Label() As String
        Get
            Dim CaptionLabel As String = ""
            If Not UserGetLabelDsc("ResolvedDate", CaptionLabel) Then 'Firstly see if any user customisation exists
                CaptionLabel = XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
            End If
            Return CaptionLabel
        End Get
    End Property


    ''' <summary>
    ''' Checked means a resolved date is present. Checking fills in a date, and unchecking clears
    ''' it.
    ''' </summary>
    Public Property [ResolvedDate_IsChecked]() As [Boolean]
        Get
            Return ResolvedDate IsNot Nothing
        End Get
        Set(value As [Boolean])
            ' Read before the assignment so the reported old state is the prior one.
            Dim currentlyChecked = ResolvedDate.HasValue
            If Not value Then
                ResolvedDate = Nothing
            Else
                ' Today's local date with the time at midnight. The assignment goes through the
                ' ResolvedDate setter, so the model, row and parent flags and that setter's events
                ' follow from there.
                ResolvedDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("ResolvedDate_IsChecked")
            RaisePropertyChanged("ResolvedDate_Visible")
            PropertyModified("ResolvedDate_IsChecked", currentlyChecked, True)
        End Set
    End Property


    Public ReadOnly Property [ResolvedDate_Visible]() As Boolean
        Get
            ' Same rule as AllocatedToContactID_Visible, keyed on ResolvedDate.HasValue.
            Select Case UserCodeCheckVisibility("ResolvedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNormal
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'View-Mode
                        If Not ResolvedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Edit-Mode & Add-Mode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResolvedDate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResolvedDate")
            If ToolTip = "" Then
                ToolTip = "Enter ResolvedDate"
            End If
            Return ToolTip
        End Get
    End Property

#End Region


#Region " Parent Updateable and Container ViewModels "

    ''' <summary>
    ''' Nothing when the row has no parent collection, as in design mode; otherwise it is taken from
    ''' the collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ParentUpdateableViewModel: Nothing without a parent collection, otherwise the
    ''' collection's value.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds one row. In design mode it neither links to the parent nor attaches. Menu and
    ''' initialisation run in every mode, before any model is assigned.
    ''' </summary>
    Public Sub New(ParentCollection As Issue_SelectSummaryByZendevioIDViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' This must come before the Add below: inside this method the parameter hides the
            ' property, so Me.ParentCollection reads back through the base value set here.
            MyBase.ParentListCollection = ParentCollection
            ' Attached controls whether each setter raises the collection's Modified flag.
            Me.Attached = Attach
            ' Attaching registers the row in the parent's VmList. A detached row keeps its parent
            ' reference but is not listed there.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        MyBase.ItemTypeDsc = "Issue_SelectSummaryByZendevioIDs"
        ' Runs while ItemModel is still Nothing; the model is assigned by the caller afterwards.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' A sample row for the designer, built on a new, empty collection.
    ''' </summary>
    Public Shared ReadOnly Property Issue_SelectSummaryByZendevioIDViewModel_DesignMode() As Issue_SelectSummaryByZendevioIDViewModel
        Get
            ' In design mode the constructor skips attaching, so this collection stays empty.
            ' Outside design mode the row would be added to this new collection's VmList.
            Dim ViewModel As Issue_SelectSummaryByZendevioIDViewModel = New Issue_SelectSummaryByZendevioIDViewModel(New Issue_SelectSummaryByZendevioIDViewModelCollection(), True)
            Dim DesignModeModel = New Issue_SelectSummaryByZendevioIDModel()
            ' The model is set through the base property after construction. The getters still
            ' return sample data because they test design mode before they read the model.
            ViewModel.ItemModelBase = DesignModeModel
            Return ViewModel
        End Get
    End Property

End Class
