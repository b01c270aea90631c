' Wraps one school type lookup record for binding. Each data property reads through to the model
' held by the base class, or returns fixed sample values in design mode or while no model is set.
' Every field also has a _Label property, which prefers a user-assigned caption and falls back to
' a language string with an English default. Each field also has a _Visible property driven by the
' user visibility setting. EnsureItemLoadedAsync fills the model on demand from the school type
' proxy, after which the read-through properties return real data.
Imports Tortenix.Xperios.Models

Public Class LKSchoolTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKSchoolTypeViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel; the setter raises change notification under this
    ''' property's name.
    ''' </summary>
    Public Property LKSchoolTypeModel As LKSchoolTypeModel Implements ILKSchoolTypeViewModel.LKSchoolTypeModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKSchoolTypeModel)
            LKBaseModel = value
            RaisePropertyChanged("LKSchoolTypeModel")
        End Set
    End Property


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first, so a designer never reaches the model; with no model
            ' loaded a fixed GUID is returned instead of reading a missing object.
            If Bootstrapper.IsDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSchoolTypeModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Returns a user assignable label that is used to describe ths SchoolType object
    ''' </summary>
    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim labelstring As String = ""
            ' When UserGetLabelDsc returns True, labelstring holds the user caption; otherwise the
            ' language lookup by key supplies it, with the second argument as the default.
            If Not UserGetLabelDsc("SchoolType", labelstring) Then
                Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            Else
                Return labelstring
            End If
        End Get
    End Property
    ''' <summary>
    ''' Indicates if controls attached to the SchoolType_Label property should be set to visible
    ''' </summary>
    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            ' Hide gives False and Show gives True; an unspecified setting shows this field
            ' unconditionally, and any other value hides it.
            Select Case UserCodeCheckVisibility("SchoolType")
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


    Public ReadOnly Property SchoolTypeDsc As String Implements ILKSchoolTypeViewModel.SchoolTypeDsc
        Get
            ' Design mode or a missing model returns fixed sample text rather than touching the
            ' model.
            If Bootstrapper.IsDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return "(SchoolTypeDsc Value)"
            Return LKSchoolTypeModel.SchoolTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Returns a user assignable label that is used to describe ths SchoolTypeDsc object
    ''' </summary>
    Public ReadOnly Property SchoolTypeDsc_Label As String
        Get
            Dim labelstring As String = ""
            If Not UserGetLabelDsc("SchoolTypeDsc", labelstring) Then
                Return XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            Else
                Return labelstring
            End If
        End Get
    End Property
    ''' <summary>
    ''' Indicates if controls attached to the SchoolTypeDsc_Label property should be set to visible
    ''' </summary>
    Public ReadOnly Property SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting the field hides when its description is empty; VB's
                    ' = with "" also matches a Nothing string, so a missing description hides it
                    ' too.
                    If SchoolTypeDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property SchoolYearFrom As Integer Implements ILKSchoolTypeViewModel.SchoolYearFrom
        Get
            ' Returning 1 here means the year fields count as visible under an unspecified
            ' setting, because 1 is not 0.
            If Bootstrapper.IsDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return 1
            Return LKSchoolTypeModel.SchoolYearFrom
        End Get
    End Property

    ''' <summary>
    ''' Returns a user assignable label that is used to describe ths SchoolYearFrom object
    ''' </summary>
    Public ReadOnly Property SchoolYearFrom_Label As String
        Get
            Dim labelstring As String = ""
            If Not UserGetLabelDsc("SchoolYearFrom", labelstring) Then
                Return XperiosLanguage.GetLanguageString("SchoolYearFrom", "School Year From")
            Else
                Return labelstring
            End If
        End Get
    End Property
    ''' <summary>
    ''' Indicates if controls attached to the SchoolYearFrom_Label property should be set to visible
    ''' </summary>
    Public ReadOnly Property SchoolYearFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, Nothing is 0, so with no explicit setting a year of 5 shows
                    ' the field and a year of 0 hides it.
                    If SchoolYearFrom = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property SchoolYearTo As Integer Implements ILKSchoolTypeViewModel.SchoolYearTo
        Get
            If Bootstrapper.IsDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return 1
            Return LKSchoolTypeModel.SchoolYearTo
        End Get
    End Property

    ''' <summary>
    ''' Returns a user assignable label that is used to describe ths SchoolYearTo object
    ''' </summary>
    Public ReadOnly Property SchoolYearTo_Label As String
        Get
            Dim labelstring As String = ""
            If Not UserGetLabelDsc("SchoolYearTo", labelstring) Then
                Return XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            Else
                Return labelstring
            End If
        End Get
    End Property
    ''' <summary>
    ''' Indicates if controls attached to the SchoolYearTo_Label property should be set to visible
    ''' </summary>
    Public ReadOnly Property SchoolYearTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SchoolYearTo = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Design mode and a missing model report not archived, which keeps the entry in
            ' collection filters that test Archive = False.
            If Bootstrapper.IsDesignMode OrElse LKSchoolTypeModel Is Nothing Then Return False
            Return LKSchoolTypeModel.Archive
        End Get
    End Property

    ''' <summary>
    ''' Returns a user assignable label that is used to describe ths Archive object
    ''' </summary>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim labelstring As String = ""
            If Not UserGetLabelDsc("Archive", labelstring) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return labelstring
            End If
        End Get
    End Property
    ''' <summary>
    ''' Indicates if controls attached to the Archive_Label property should be set to visible
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the year fields, Archive is shown under an unspecified setting
                    ' whatever its value, since False is a meaningful flag.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A name from GetDisplayName wins; an empty result, or Nothing, which the ""
            ' comparison also matches, falls back to the description.
            Dim DispName = GetDisplayName()
            If DispName = "" Then DispName = SchoolTypeDsc
            Return DispName
        End Get
    End Property

    ''' <summary>
    ''' Fetches only when no model is held, so calls after a success cost no server trip. On failure
    ''' the proxy reply is converted and returned and the model stays Nothing; otherwise a fresh
    ''' ServerReplyContext is returned. The ID parameter shadows the ID property here.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        If LKSchoolTypeModel Is Nothing Then
            Dim itmReply = Await (New DataProxy.SchoolTypeProxy).SchoolTypeLookupItemAsync(ID)
            If Not itmReply.Success Then
                Return itmReply.ToServerReplyContext
            Else
                ' Assigning through the property raises its change notification.
                LKSchoolTypeModel = itmReply.Model
            End If
        End If
        Return New Core.ServerReplyContext
    End Function


End Class
