' Wraps one gender lookup model for data binding. Each model field is exposed as a value property,
' with a _Label and a _Visible companion. Value getters read the model held in the base class.
' They return fixed texts or defaults when Bootstrapper.IsDesignMode is set or no model is
' assigned. Labels come from UserGetLabelDsc, with XperiosLanguage as the fallback, and visibility
' comes from UserCodeCheckVisibility. EnsureItemLoadedAsync fills the model through GenderProxy
' when none is held yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKGenderViewModel
    Inherits LKBaseViewModel
    Implements ILKGenderViewModel

    ''' <summary>
    ''' The model is kept in the base class's LKBaseModel, so this property only casts it; if the
    ''' base holds another model type, the CType cast throws InvalidCastException.
    ''' </summary>
    Public Property LKGenderModel As LKGenderModel Implements ILKGenderViewModel.LKGenderModel
        Get
            Return CType(Me.LKBaseModel, LKGenderModel)
        End Get
        Set(value As LKGenderModel)
            MyBase.LKBaseModel = value
            ' Only this property name is announced; the field properties below read the model
            ' through this property on each get.
            MyBase.RaisePropertyChanged("LKGenderModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or before a model is assigned, a fixed Guid is returned instead of
            ' reading the model, so a binding never dereferences Nothing; the other value
            ' properties use the same guard.
            If Bootstrapper.IsDesignMode OrElse LKGenderModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKGenderModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property Gender_Label As String
        Get
            Dim langTag As String = ""
            ' UserGetLabelDsc fills langTag when it returns True; otherwise the text comes from
            ' XperiosLanguage using the field key and a fallback text. Each _Label property
            ' repeats this pattern.
            If UserGetLabelDsc("Gender", langTag) = False Then
                langTag = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return langTag
        End Get
    End Property

    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Dim flag As Boolean
            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False; Gender, SelfIdentify and Archive all use this mapping.
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    flag = False
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    flag = True
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    flag = True
                    Exit Select
                Case Else
                    flag = False
                    Exit Select
            End Select
            Return flag
        End Get
    End Property
    Public ReadOnly Property GenderDsc As String Implements ILKGenderViewModel.GenderDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKGenderModel Is Nothing Then
                Return "(GenderDsc Value)"
            Else
                Return LKGenderModel.GenderDsc
            End If
        End Get
    End Property

    Public ReadOnly Property GenderDsc_Label As String
        Get
            Dim langTag As String = ""
            If UserGetLabelDsc("GenderDsc", langTag) = False Then
                langTag = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If
            Return langTag
        End Get
    End Property

    Public ReadOnly Property GenderDsc_Visible As Boolean
        Get
            Dim flag As Boolean
            Select Case UserCodeCheckVisibility("GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    flag = False
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    flag = True
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike Gender_Visible, an unspecified setting hides the field when it has no
                    ' text. VB's = treats Nothing as equal to "", so a Nothing description hides
                    ' it too. For example, Notspecified with GenderDsc "" gives False, while any
                    ' non-empty text gives True.
                    If GenderDsc = "" Then
                        flag = False
                    Else
                        flag = True
                    End If
                    Exit Select
                Case Else
                    flag = False
                    Exit Select
            End Select
            Return flag
        End Get
    End Property
    Public ReadOnly Property SelfIdentify As Boolean Implements ILKGenderViewModel.SelfIdentify
        Get
            ' Design mode or a missing model yields False instead of reading the model.
            If Bootstrapper.IsDesignMode OrElse LKGenderModel Is Nothing Then
                Return False
            Else
                Return LKGenderModel.SelfIdentify
            End If
        End Get
    End Property

    Public ReadOnly Property SelfIdentify_Label As String
        Get
            Dim langTag As String = ""
            If UserGetLabelDsc("SelfIdentify", langTag) = False Then
                langTag = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return langTag
        End Get
    End Property

    Public ReadOnly Property SelfIdentify_Visible As Boolean
        Get
            Dim flag As Boolean
            Select Case UserCodeCheckVisibility("SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    flag = False
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    flag = True
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    flag = True
                    Exit Select
                Case Else
                    flag = False
                    Exit Select
            End Select
            Return flag
        End Get
    End Property
    Public ReadOnly Property Pronoun As String Implements ILKGenderViewModel.Pronoun
        Get
            If Bootstrapper.IsDesignMode OrElse LKGenderModel Is Nothing Then
                Return "(Pronoun Value)"
            Else
                Return LKGenderModel.Pronoun
            End If
        End Get
    End Property

    Public ReadOnly Property Pronoun_Label As String
        Get
            Dim langTag As String = ""
            If UserGetLabelDsc("Pronoun", langTag) = False Then
                langTag = XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
            End If
            Return langTag
        End Get
    End Property

    Public ReadOnly Property Pronoun_Visible As Boolean
        Get
            Dim flag As Boolean
            Select Case UserCodeCheckVisibility("Pronoun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    flag = False
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    flag = True
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as GenderDsc_Visible: with no explicit setting, the pronoun shows
                    ' only when it has text, and Nothing counts as empty.
                    If Pronoun = "" Then
                        flag = False
                    Else
                        flag = True
                    End If
                    Exit Select
                Case Else
                    flag = False
                    Exit Select
            End Select
            Return flag
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' The collection's archive filter reads this override through x.Archive; it gives
            ' False when no model is held.
            If Bootstrapper.IsDesignMode OrElse LKGenderModel Is Nothing Then
                Return False
            Else
                Return LKGenderModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim langTag As String = ""
            If UserGetLabelDsc("Archive", langTag) = False Then
                langTag = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return langTag
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim flag As Boolean
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    flag = False
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    flag = True
                    Exit Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    flag = True
                    Exit Select
                Case Else
                    flag = False
                    Exit Select
            End Select
            Return flag
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is tried first, and only an empty result (Nothing counts as empty
            ' under VB's =) falls back to the description. For example, an empty result with
            ' GenderDsc "X" returns "X".
            Dim Result = GetDisplayName()
            If Result = "" Then
                Result = GenderDsc
            End If
            Return Result
        End Get
    End Property


    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The proxy is called only while no model is held. Once a model is loaded, later calls
        ' return at once, and the ID argument is not compared with the loaded model's ID.
        If LKGenderModel Is Nothing Then
            Dim sc As ServerLKModelReplyContext(Of LKGenderModel)
            sc = Await New GenderProxy().GenderLookupItemAsync(ID)

            ' On failure the model stays Nothing, so a later call tries the proxy again; the
            ' caller gets the proxy's reply converted to a ServerReplyContext.
            If sc.Success = False Then
                Return sc.ToServerReplyContext()
            End If

            ' Assigning through the property setter stores the model in the base and raises the
            ' change notice.
            LKGenderModel = sc.Model
        End If

        ' Reached both after a successful load and when a model was already present.
        Return New ServerReplyContext()
    End Function


End Class
