' Shows one repairer lookup record to a bound view: each field of the model gets a value property,
' a _Label caption and a _Visible flag. Value getters read the LKRepairerModel stored in the base
' class's LKBaseModel on every call, and fall back to fixed texts or False in designer mode or
' while no model is set. Captions come first from UserGetLabelDsc and then from XperiosLanguage.
' Visibility comes from UserCodeCheckVisibility and, when that is unspecified, from whether a text
' value is empty. The model is either assigned through LKRepairerModel or fetched once by
' EnsureItemLoadedAsync; display name and abbreviation are built from Individual, FirstName,
' LastName and ContactName.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Keeps no fields of its own; every value is read live from the model held in the base class, so
''' replacing that model changes what each property returns on its next read.
''' </summary>
Public Class LKRepairerViewModel

    Inherits LKBaseViewModel

    Implements ILKRepairerViewModel

    ''' <summary>
    ''' Typed access to the base class's LKBaseModel; getter and setter both use that single
    ''' storage, so code working through LKBaseModel and code using this property see the same
    ''' object.
    ''' </summary>
    Public Property LKRepairerModel As LKRepairerModel Implements ILKRepairerViewModel.LKRepairerModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As LKRepairerModel)
            Me.LKBaseModel = value
            ' Only this property name is announced. Per-field properties such as ContactName or
            ' Town raise nothing themselves, even though their results change with the new model.
            Me.RaisePropertyChanged("LKRepairerModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Overrides the base ID so it comes from the repairer model; in designer mode or
            ' before a model is assigned a constant Guid is returned instead, so the getter never
            ' dereferences Nothing.
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return New Guid("{00000000-0000-0000-0000-000000000000}")
            Return Me.LKRepairerModel.ID
        End Get
    End Property

    Public ReadOnly Property RepairerID_Label As String
        Get
            Dim TEMP As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption through TEMP. Only when
            ' it reports False does the text come from XperiosLanguage, keyed by the field name
            ' with the English caption as default. Every _Label property below follows this same
            ' two-step lookup with its own key.
            If Me.UserGetLabelDsc("RepairerID", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("RepairerID", "Repairer ID")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property RepairerID_Visible As Boolean
        Get
            ' Maps the user's visibility setting for the field to a Boolean: Hide gives False,
            ' Show gives True, and any value outside the three named cases also gives False.
            Select Case Me.UserCodeCheckVisibility("RepairerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For RepairerID an unspecified setting shows the field without any further test,
                ' since there is no text value here to check for emptiness.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName As String Implements ILKRepairerViewModel.ContactName
        Get
            ' The quoted text is what a designer surface shows; at run time a missing model gives
            ' the same text, so the model is never read before one is assigned.
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(ContactName Value)"
            Return Me.LKRepairerModel.ContactName
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("ContactName", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting the field is shown only when it has content. VB's =
                    ' treats Nothing and "" as equal, so a ContactName of Nothing also hides it;
                    ' with no model the quoted fallback text is not empty, so the field shows.
                    ' Every text field's _Visible below uses the same rule.
                    If Me.ContactName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName As String Implements ILKRepairerViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(FirstName Value)"
            Return Me.LKRepairerModel.FirstName
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("FirstName", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.FirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKRepairerViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(LastName Value)"
            Return Me.LKRepairerModel.LastName
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("LastName", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.LastName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Individual As Boolean Implements ILKRepairerViewModel.Individual
        Get
            ' Boolean fields fall back to False in designer mode or without a model, which also
            ' makes GetDisplayName and GetAbbrv take the ContactName branch in that state.
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return False
            Return Me.LKRepairerModel.Individual
        End Get
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("Individual", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean cannot be empty, so an unspecified setting shows the field;
                    ' BlockAllCommunication and Archive are handled the same way.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Email As String Implements ILKRepairerViewModel.Email
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(Email Value)"
            Return Me.LKRepairerModel.Email
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("Email", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("Email", "Email")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.Email = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Mobile1 As String Implements ILKRepairerViewModel.Mobile1
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(Mobile1 Value)"
            Return Me.LKRepairerModel.Mobile1
        End Get
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("Mobile1", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.Mobile1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKRepairerViewModel.ZendevioContactID
        Get
            ' Unlike the text fallbacks, this returns a concrete Guid rather than Nothing, so in
            ' designer mode or without a model ZendevioContactID_Visible treats the value as
            ' present.
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return New Guid("{00000000-0000-0000-0000-000000000000}")
            ' A model with no Zendevio contact gives Nothing here.
            If Me.LKRepairerModel IsNot Nothing AndAlso Me.LKRepairerModel.ZendevioContactID.HasValue = True Then Return Me.LKRepairerModel.ZendevioContactID
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("ZendevioContactID", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value is a nullable Guid, so emptiness is tested with Is Nothing instead
                    ' of a comparison with an empty string.
                    If Me.ZendevioContactID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AddressLine1 As String Implements ILKRepairerViewModel.AddressLine1
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(AddressLine1 Value)"
            Return Me.LKRepairerModel.AddressLine1
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("AddressLine1", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.AddressLine1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AddressLine2 As String Implements ILKRepairerViewModel.AddressLine2
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(AddressLine2 Value)"
            Return Me.LKRepairerModel.AddressLine2
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("AddressLine2", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.AddressLine2 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Town As String Implements ILKRepairerViewModel.Town
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(Town Value)"
            Return Me.LKRepairerModel.Town
        End Get
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("Town", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("Town", "Town")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.Town = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property County As String Implements ILKRepairerViewModel.County
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(County Value)"
            Return Me.LKRepairerModel.County
        End Get
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("County", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("County", "County")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.County = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PostCode As String Implements ILKRepairerViewModel.PostCode
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return "(PostCode Value)"
            Return Me.LKRepairerModel.PostCode
        End Get
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("PostCode", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.PostCode = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKRepairerViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return False
            Return Me.LKRepairerModel.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("BlockAllCommunication", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive so the flag comes from the repairer model; it is False in
    ''' designer mode or while no model is set.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKRepairerModel Is Nothing Then Return False
            Return Me.LKRepairerModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim TEMP As String = ""
            If Me.UserGetLabelDsc("Archive", TEMP) = False Then TEMP = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return TEMP
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName decides the text, and ContactName is only a fallback for an empty
            ' result. With the GetDisplayName below, an individual never yields an empty result,
            ' because the joining space remains: FirstName "" and LastName "" give " ". So the
            ' fallback only runs for a non-individual whose ContactName is itself empty, and it
            ' then returns that same empty value.
            Dim DSP As String = Me.GetDisplayName
            If DSP = "" Then DSP = Me.ContactName
            Return DSP
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base naming rule; DisplayName and GetAbbrv both depend on the Individual flag
    ''' tested here.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        ' Individuals are named by first and last name joined with one space, e.g. "X" and "Y"
        ' give "X Y"; all others by ContactName alone.
        If Me.Individual Then Return FirstName & " " & LastName
        Return Me.ContactName
    End Function

    Public Overrides Function GetAbbrv() As String
        ' Builds the same name text as GetDisplayName and hands it to
        ' CoreFunctions.GetAbbreviation, so the two methods must change together if the naming
        ' rule changes.
        If Me.Individual Then Return CoreFunctions.GetAbbreviation(Me.FirstName & " " & Me.LastName)
        Return CoreFunctions.GetAbbreviation(Me.ContactName)
    End Function

    ''' <summary>
    ''' Loads the repairer with the given ID only when no model is assigned yet. When a model is
    ''' present, the ID argument is not compared with it and the existing model is kept.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKRepairerModel Is Nothing Then
            ' Awaiting the proxy lookup means the model is assigned only in the continuation,
            ' after the reply has arrived.
            Dim RESULT As ServerLKModelReplyContext(Of LKRepairerModel) = Await New RepairerProxy().RepairerLookupItemAsync(ID)
            ' On failure the server reply is converted and returned, and LKRepairerModel stays
            ' Nothing, so every value property keeps returning its fallback.
            If RESULT.Success = False Then Return RESULT.ToServerReplyContext
            ' Assigning through the property setter, rather than LKBaseModel directly, raises the
            ' LKRepairerModel change notification for bound views.
            Me.LKRepairerModel = RESULT.Model
        End If
        ' Both the already-loaded path and a successful load end here with a newly constructed
        ' ServerReplyContext that carries nothing from RESULT.
        Return New ServerReplyContext
    End Function

End Class
