' Wraps one report technique model for display in a lookup. Every value property reads through to
' the model held in the inherited LKBaseModel. In design mode, or before a model is set, each one
' falls back to a placeholder. Each _Label and _Visible pair asks the user's design template
' first, then the language strings or built-in defaults. EnsureItemLoadedAsync fills the model
' from the report technique proxy when a control holds only an ID, and IsSelected passes changes
' on to a callback set by the owner.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportTechniqueViewModel
    Inherits LKBaseViewModel
    Implements ILKReportTechniqueViewModel


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the model in the inherited LKBaseModel, so base class members such as ID and Archive
    ''' overrides work on the same object that this property exposes.
    ''' </summary>
    Public Property LKReportTechniqueModel As LKReportTechniqueModel Implements ILKReportTechniqueViewModel.LKReportTechniqueModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKReportTechniqueModel)
            LKBaseModel = value
            RaisePropertyChanged("LKReportTechniqueModel")
        End Set
    End Property


    ''' <summary>
    ''' Design mode and a missing model both yield the same fixed fallback Guid, so the ID alone
    ''' cannot tell these two cases apart.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If LKReportTechniqueModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return LKReportTechniqueModel.ID

        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text left in l by that call is shown; otherwise the
    ''' language string for the key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property ReportTechnique_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ReportTechnique", l) = False Then
                Return XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
            Else
                Return l
            End If

        End Get
    End Property
    ''' <summary>
    ''' Maps the template setting to a flag: Hide gives False, Show and Notspecified give True, and
    ''' any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property ReportTechnique_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Not set on Design Template
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gives a placeholder text in design mode or with no model, otherwise the model's own
    ''' description.
    ''' </summary>
    Public ReadOnly Property TechniqueDsc As String Implements ILKReportTechniqueViewModel.TechniqueDsc
        Get
            If Bootstrapper.IsDesignMode Then Return "(TechniqueDsc Value)"

            If LKReportTechniqueModel Is Nothing Then Return "(TechniqueDsc Value)"

            Return LKReportTechniqueModel.TechniqueDsc

        End Get
    End Property

    Public ReadOnly Property TechniqueDsc_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("TechniqueDsc", l) = False Then
                Return XperiosLanguage.GetLanguageString("TechniqueDsc", "Technique")
            Else
                Return l
            End If

        End Get
    End Property
    ''' <summary>
    ''' Unlike ReportTechnique_Visible, an unspecified template setting shows this field only when
    ''' TechniqueDsc has text. VB's = treats Nothing as equal to an empty string, so a Nothing
    ''' description also hides it. In design mode or without a model TechniqueDsc is the
    ''' placeholder, so the field shows.
    ''' </summary>
    Public ReadOnly Property TechniqueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TechniqueDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Not set on Design Template

                    If TechniqueDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Category Guid that the collection's GetFilteredLKList compares against the selected
    ''' category's ID.
    ''' </summary>
    Public ReadOnly Property ReportTechniqueCategory As Guid Implements ILKReportTechniqueViewModel.ReportTechniqueCategory
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If LKReportTechniqueModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return LKReportTechniqueModel.ReportTechniqueCategory

        End Get
    End Property

    Public ReadOnly Property ReportTechniqueCategory_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("ReportTechniqueCategory", l) = False Then
                Return XperiosLanguage.GetLanguageString("ReportTechniqueCategory", "Report Technique Category")
            Else
                Return l
            End If

        End Get
    End Property
    Public ReadOnly Property ReportTechniqueCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechniqueCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Not set on Design Template
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read by the collection's filter to drop archived items when archives are excluded; it is
    ''' False in design mode or with no model, so such items are not filtered out as archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            If LKReportTechniqueModel Is Nothing Then Return False

            Return LKReportTechniqueModel.Archive

        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("Archive", l) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return l
            End If

        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Not set on Design Template
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CategoryDsc As String Implements ILKReportTechniqueViewModel.CategoryDsc
        Get
            If Bootstrapper.IsDesignMode Then Return "(CategoryDsc Value)"

            If LKReportTechniqueModel Is Nothing Then Return "(CategoryDsc Value)"

            Return LKReportTechniqueModel.CategoryDsc

        End Get
    End Property

    Public ReadOnly Property CategoryDsc_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("CategoryDsc", l) = False Then
                Return XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
            Else
                Return l
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same rule as TechniqueDsc_Visible: when the template leaves it unspecified, an empty or
    ''' Nothing CategoryDsc hides the field.
    ''' </summary>
    Public ReadOnly Property CategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CategoryDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Not set on Design Template

                    If CategoryDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the base class display name when it has text, else the technique description; for
    ''' example, a blank GetDisplayName result with TechniqueDsc "Staining" gives "Staining".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get

            Dim DName As String = GetDisplayName()
            If DName = "" Then
                DName = TechniqueDsc
            End If
            Return DName
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueArchive_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ReportTechniqueArchive_ToolTip", "Technique is archived")
        End Get
    End Property

    'IsSelected - used in Report
    Private m_IsSelected As Boolean
    ''' <summary>
    ''' The setter notifies and invokes the callback only when ChangePropertyValue reports a change,
    ''' so setting the same value twice fires neither. The ?. call skips the callback when none is
    ''' set.
    ''' </summary>
    Public Property IsSelected As Boolean

        Get
            Return m_IsSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IsSelected, value, "") Then
                RaisePropertyChanged("IsSelected")
                IsSelectedChangedAction?.Invoke(Me, value)
            End If
        End Set
    End Property

    Private _IsSelectedChangedAction As Action(Of LKReportTechniqueViewModel, Boolean)
    ''' <summary>
    ''' Callback that receives this view model and its new IsSelected value, letting the owner react
    ''' to selection without subscribing to PropertyChanged.
    ''' </summary>
    Public Property IsSelectedChangedAction As Action(Of LKReportTechniqueViewModel, Boolean)
        Get
            Return _IsSelectedChangedAction
        End Get
        Set(value As Action(Of LKReportTechniqueViewModel, Boolean))
            _IsSelectedChangedAction = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a new ServerReplyContext without calling the server when a model is already present.
    ''' Otherwise it looks up the item by the ID argument, which here hides the ID property. On
    ''' failure it returns the converted reply and leaves the model unset; on success it assigns the
    ''' model through the property, which raises its change notification.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        'Is used by the control to ensure the model is loaded
        If LKReportTechniqueModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        'Need to load the Model from the Dserver
        Dim Proxy As New DataProxy.ReportTechniqueProxy
        Dim SRC = Await Proxy.ReportTechniqueLookupItemAsync(ID)
        If Not SRC.Success Then Return SRC.ToServerReplyContext
        LKReportTechniqueModel = SRC.Model
        Return New ServerReplyContext
    End Function

End Class
