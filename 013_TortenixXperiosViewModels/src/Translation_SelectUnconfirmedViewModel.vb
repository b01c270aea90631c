' Wraps one row of an unconfirmed-translation model list for binding. Each data property reads
' from and writes to the model held in ItemModelBase, and companion _Label, _Visible and _ToolTip
' properties supply caption, visibility and hint text for that field. Setters change the model
' only through ChangePropertyValue, then flag the model, the item and, when attached, the owning
' collection as modified, and pass the old value to PropertyModified. The constructor links the
' item to its collection, adds it to VmList when attached, and runs InitialiseViewModel before
' DefineMenuToolBar. In design mode the getters return placeholder values instead of touching the
' model.
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class Translation_SelectUnconfirmedViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection that the constructor assigns; the attach step,
    ''' the modified propagation and both parent lookups at the end of the class go through it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Translation_SelectUnconfirmedViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over the base ItemModelBase. Every data property goes through it, so with no
    ''' model assigned the getters return Nothing and the setters do nothing.
    ''' </summary>
    Property ItemModel As Translation_SelectUnconfirmedModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Translation_SelectUnconfirmedModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor metadata ties this property to the Source column of tblTranslation with a
    ''' maximum length of 1; the setter below does not check length itself.
    ''' </summary>
    <VSEditor("tblTranslation", "Source", MaxLength:=1)>
    Public Overloads Property Source As String
        Get
            ' In design mode a fixed placeholder is returned so the designer can render without a
            ' loaded model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Source Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Source
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so this setter cannot set the field to Nothing; the
            ' same guard applies to every string field in the class.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old value is captured before the change so that PropertyModified
                    ' receives what the field held beforehand.
                    Dim CurrentValue = ItemModel.Source
                    ' The model field is assigned only through ChangePropertyValue, and
                    ' PropertyChanged for the field is raised only when that call returns True.
                    If ChangePropertyValue(ItemModel.Source, value, "Source") Then
                        RaisePropertyChanged("Source")
                    End If
                    ' The modified flags below are set whether or not ChangePropertyValue reported
                    ' a change, so assigning the value the field already holds still flags the
                    ' model, the item and, if attached, the collection.
                    ItemModel.MarkAsModified()
                    ' Items constructed with Attach False flag only themselves and leave the
                    ' collection's Modified flag alone.
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("Source", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Source_Label As String
        Get
            Dim LabelDsc As String = ""

            ' UserGetLabelDsc may fill LabelDsc with a user-defined caption. When it returns
            ' False, the caption comes from the language lookup by field key, with "Source" as the
            ' fallback text.
            If UserGetLabelDsc("Source", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Source", "Source")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Source_Visible As Boolean
        Get
            ' UserHidden hides the field and UserVisible shows it. SearchVisible shows it except
            ' in FormView when the value is empty, and any other result hides it.
            Select Case UserCodeCheckVisibility("Source")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SearchVisible

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FormView Then
                        ' VB's = operator treats Nothing as equal to "", so an item with no model
                        ' (Source returns Nothing) is also hidden in FormView.
                        If Me.Source = "" Then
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

    Public ReadOnly Property Source_ToolTip As String
        Get
            'This value can be set with the table SPs labelTips viewmodel
            Dim ReturnValue = UserDefinedToolTip("Source")

            ' The same comparison also catches a Nothing tooltip, so either case falls back to the
            ' generated "Enter Source" text.
            If ReturnValue = "" Then
                ReturnValue = "Enter Source"
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Guid field mapped to the Translation column of tblTranslation. Because Guid is a value type,
    ''' its setter has no Nothing guard.
    ''' </summary>
    <VSEditor("tblTranslation", "Translation")>
    Public Overloads Property Translation As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    ' For a Guid property, returning Nothing yields the type's default value
                    ' rather than a null reference.
                    Return Nothing
                Else
                    Return ItemModel.Translation
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' Unlike the string setters, every assignment reaches the model when one is present,
            ' and the same modified-flag sequence follows.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.Translation
                If ChangePropertyValue(ItemModel.Translation, value, "Translation") Then
                    RaisePropertyChanged("Translation")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Guid)("Translation", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Translation_Label As String
        Get
            Dim LabelDsc As String = ""

            ' Uses the same user-label-then-language-lookup fallback as the other labels, with
            ' "Translation" as the default text.
            If UserGetLabelDsc("Translation", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Translation", "Translation")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Translation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Translation")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SearchVisible

                    ' Both branches return True, so SearchVisible always shows this Guid field.
                    ' Only UserHidden and unlisted results hide it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FormView Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property Translation_ToolTip As String
        Get
            'This value can be set with the table SPs labelTips viewmodel
            Dim ReturnValue = UserDefinedToolTip("Translation")

            ' An empty or Nothing user tooltip is replaced by "Enter Translation".
            If ReturnValue = "" Then
                ReturnValue = "Enter Translation"
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to TranslationDsc in tblTranslation with a metadata maximum length of 2000.
    ''' </summary>
    <VSEditor("tblTranslation", "TranslationDsc", MaxLength:=2000)>
    Public Overloads Property TranslationDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TranslationDsc Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.TranslationDsc
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.TranslationDsc
                    If ChangePropertyValue(ItemModel.TranslationDsc, value, "TranslationDsc") Then
                        RaisePropertyChanged("TranslationDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("TranslationDsc", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationDsc_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("TranslationDsc", LabelDsc) = False Then
                ' The fallback caption "Translation" matches the Translation field's own default,
                ' so the two labels read alike unless a user label is set.
                LabelDsc = XperiosLanguage.GetLanguageString("TranslationDsc", "Translation")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TranslationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TranslationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SearchVisible

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FormView Then
                        ' Example: a row whose TranslationDsc is "" shows the field in list views
                        ' but hides it in FormView under SearchVisible.
                        If Me.TranslationDsc = "" Then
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

    Public ReadOnly Property TranslationDsc_ToolTip As String
        Get
            'This value can be set with the table SPs labelTips viewmodel
            Dim ReturnValue = UserDefinedToolTip("TranslationDsc")

            If ReturnValue = "" Then
                ReturnValue = "Enter TranslationDsc"
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to TranslationKey in tblTranslation with a metadata maximum length of 255.
    ''' </summary>
    <VSEditor("tblTranslation", "TranslationKey", MaxLength:=255)>
    Public Overloads Property TranslationKey As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TranslationKey Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.TranslationKey
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.TranslationKey
                    If ChangePropertyValue(ItemModel.TranslationKey, value, "TranslationKey") Then
                        RaisePropertyChanged("TranslationKey")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("TranslationKey", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationKey_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("TranslationKey", LabelDsc) = False Then
                ' The fallback caption "Translation Key" is spaced, whereas the tooltip fallback
                ' below uses the raw property name.
                LabelDsc = XperiosLanguage.GetLanguageString("TranslationKey", "Translation Key")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TranslationKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TranslationKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SearchVisible

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FormView Then
                        ' An empty key hides the field only in FormView and only when the
                        ' visibility check returns SearchVisible.
                        If Me.TranslationKey = "" Then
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

    Public ReadOnly Property TranslationKey_ToolTip As String
        Get
            'This value can be set with the table SPs labelTips viewmodel
            Dim ReturnValue = UserDefinedToolTip("TranslationKey")

            If ReturnValue = "" Then
                ReturnValue = "Enter TranslationKey"
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' This column comes from tblTranslationLanguage rather than tblTranslation, so one row carries
    ''' fields from both tables.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "TranslationLanguage")>
    Public Overloads Property TranslationLanguage As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.TranslationLanguage
                End If
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue = ItemModel.TranslationLanguage
                If ChangePropertyValue(ItemModel.TranslationLanguage, value, "TranslationLanguage") Then
                    RaisePropertyChanged("TranslationLanguage")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Guid)("TranslationLanguage", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationLanguage_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("TranslationLanguage", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TranslationLanguage", "Translation Language")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TranslationLanguage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TranslationLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SearchVisible

                    ' As with Translation, both branches return True, so SearchVisible always
                    ' shows this Guid field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FormView Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else

                    Return False

            End Select
        End Get
    End Property

    Public ReadOnly Property TranslationLanguage_ToolTip As String
        Get
            'This value can be set with the table SPs labelTips viewmodel
            Dim ReturnValue = UserDefinedToolTip("TranslationLanguage")

            If ReturnValue = "" Then
                ReturnValue = "Enter TranslationLanguage"
            End If

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to TranslationLanguageDsc in tblTranslationLanguage with a metadata maximum length of
    ''' 1000.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "TranslationLanguageDsc", MaxLength:=1000)>
    Public Overloads Property TranslationLanguageDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TranslationLanguageDsc Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.TranslationLanguageDsc
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim CurrentValue = ItemModel.TranslationLanguageDsc
                    If ChangePropertyValue(ItemModel.TranslationLanguageDsc, value, "TranslationLanguageDsc") Then
                        RaisePropertyChanged("TranslationLanguageDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("TranslationLanguageDsc", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationLanguageDsc_Label As String
        Get
            Dim LabelDsc As String = ""

            If UserGetLabelDsc("TranslationLanguageDsc", LabelDsc) = False Then
                ' The fallback caption "Translation Language" is the same as the
                ' TranslationLanguage field's default caption.
                LabelDsc = XperiosLanguage.GetLanguageString("TranslationLanguageDsc", "Translation Language")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TranslationLanguageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TranslationLanguageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SearchVisible

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.FormView Then
                        ' VB's Nothing = "" rule also applies here, so a missing model hides the
                        ' field in FormView under SearchVisible.
                        If Me.TranslationLanguageDsc = "" Then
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

    Public ReadOnly Property TranslationLanguageDsc_ToolTip As String
        Get
            'This value can be set with the table SPs labelTips viewmodel
            Dim ReturnValue = UserDefinedToolTip("TranslationLanguageDsc")

            If ReturnValue = "" Then
                ReturnValue = "Enter TranslationLanguageDsc"
            End If

            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when no collection is linked, instead of dereferencing
            ' ParentCollection; the container lookup below follows the same rule.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    Public Sub New(ParentCollection As Translation_SelectUnconfirmedViewModelCollection, Attach As Boolean)
        ' In design mode the item is neither linked to a collection nor attached, and only the
        ' steps after this block run.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching registers the item in the collection's VmList here. The collection's Add
            ' method and its load loop rely on this and never add the item themselves.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs; DefineMenuToolBar then follows it,
        ' the same order the collection constructors use.
        Me.ItemTypeDsc = "Translation_SelectUnconfirmeds"
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Returns a design-time sample instance backed by a new, empty model. It is built with the
    ''' collection's parameterless constructor.
    ''' </summary>
    Public Shared ReadOnly Property Translation_SelectUnconfirmedViewModel_DesignMode As Translation_SelectUnconfirmedViewModel
        Get
            Dim rvm As New Translation_SelectUnconfirmedViewModel(New Translation_SelectUnconfirmedViewModelCollection, True)
            Dim mdl As New Translation_SelectUnconfirmedModel
            ' The model is assigned to ItemModelBase directly, bypassing the ItemModel setter, so
            ' no modified flag or PropertyModified call is raised.
            rvm.ItemModelBase = mdl
            Return rvm
        End Get
    End Property
End Class
