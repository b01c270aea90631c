' Wraps one teacher-contract lookup record so a view can bind to it. Each data field is exposed as
' three properties: its value, its caption and whether it is shown. Values are read through to the
' model held in the inherited LKBaseModel slot. When running in design mode, or before a model is
' assigned, each value returns a fixed placeholder instead. Callers are expected to await
' EnsureItemLoadedAsync first; it fetches and assigns the model once, and until then every value
' property returns its placeholder.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKTeacherContractViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherContractViewModel

#Region "Constructors"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Storage is the inherited LKBaseModel, so the base class and this property always refer to
    ''' the same instance. The setter raises change notification only for this property's name, not
    ''' for the value properties that read through it.
    ''' </summary>
    Public Property LKTeacherContractModel As LKTeacherContractModel Implements ILKTeacherContractViewModel.LKTeacherContractModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKTeacherContractModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKTeacherContractModel))
        End Set
    End Property

#Region "Inherited values"
    ''' <summary>
    ''' Returns a fixed placeholder Guid in design mode or when no model is loaded; otherwise
    ''' returns the model's own ID. The base class can therefore read ID before loading without a
    ''' null reference.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTeacherContractModel.ID
            End If

        End Get
    End Property
#End Region

#Region "TeacherContract"
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim sTDsc = ""
            ' A label set up for the user under the key "TeacherContract" wins. Only when
            ' UserGetLabelDsc returns False does the text come from XperiosLanguage under the same
            ' key, with "Teacher Contract" as the default text.
            If UserGetLabelDsc("TeacherContract", sTDsc) = False Then
                sTDsc = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            ' Maps the user's visibility setting for this key. Hide gives False, Show and
            ' Notspecified give True, and any other enum value gives False, so the field shows
            ' unless it is explicitly hidden.
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    mTDsc = True
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
    Public ReadOnly Property TeacherContractDsc As String Implements ILKTeacherContractViewModel.TeacherContractDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                ' This fixed text appears in the designer or before loading. It is also what
                ' DisplayName falls back to in those states.
                Return "(TeacherContractDsc Value)"
            Else
                Return LKTeacherContractModel.TeacherContractDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherContractDsc_Label As String
        Get
            Dim sTDsc = ""
            If UserGetLabelDsc("TeacherContractDsc", sTDsc) = False Then
                ' Looked up under its own key "TeacherContractDsc", but it has the same default
                ' text as the TeacherContract caption. The two captions can only differ through a
                ' user label or a language entry.
                sTDsc = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property TeacherContractDsc_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            Select Case UserCodeCheckVisibility("TeacherContractDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, an unspecified setting depends on the data. An
                    ' empty description hides the field, and any non-empty text shows it. In
                    ' design mode the placeholder text is non-empty, so the field shows.
                    If TeacherContractDsc = "" Then
                        mTDsc = False
                    Else
                        mTDsc = True
                    End If
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
#End Region

#Region "TeacherID"
    Public ReadOnly Property TeacherID As Guid Implements ILKTeacherContractViewModel.TeacherID
        Get
            ' Same fallback rule as ID: a placeholder Guid until a model is present.
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTeacherContractModel.TeacherID
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim sTDsc = ""
            If UserGetLabelDsc("TeacherID", sTDsc) = False Then
                sTDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    mTDsc = True
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
#End Region

#Region "PrimaryContract"
    Public ReadOnly Property PrimaryContract As Boolean Implements ILKTeacherContractViewModel.PrimaryContract
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                ' An unloaded or design-time record reads as not primary.
                Return False
            Else
                Return LKTeacherContractModel.PrimaryContract
            End If
        End Get
    End Property
    Public ReadOnly Property PrimaryContract_Label As String
        Get
            Dim sTDsc = ""
            If UserGetLabelDsc("PrimaryContract", sTDsc) = False Then
                sTDsc = XperiosLanguage.GetLanguageString("PrimaryContract", "Primary Contract")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property PrimaryContract_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            ' Same mapping as the other fields: shown unless the user setting is Hide or an
            ' unrecognised value.
            Select Case UserCodeCheckVisibility("PrimaryContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    mTDsc = True
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
#End Region

#Region "TeachingContract"
    Public ReadOnly Property TeachingContract As Guid Implements ILKTeacherContractViewModel.TeachingContract
        Get
            ' Placeholder Guid when there is no model; otherwise the model's TeachingContract
            ' value.
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTeacherContractModel.TeachingContract
            End If
        End Get
    End Property
    Public ReadOnly Property TeachingContract_Label As String
        Get
            Dim sTDsc = ""
            If UserGetLabelDsc("TeachingContract", sTDsc) = False Then
                sTDsc = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property TeachingContract_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            Select Case UserCodeCheckVisibility("TeachingContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    mTDsc = True
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
#End Region

#Region "ContractBasis"
    Public ReadOnly Property ContractBasis As Byte Implements ILKTeacherContractViewModel.ContractBasis
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                ' The fallback here is 1, not 0. A binding that treats 0 specially will not see 0
                ' before loading.
                Return 1
            Else
                Return LKTeacherContractModel.ContractBasis
            End If
        End Get
    End Property
    Public ReadOnly Property ContractBasis_Label As String
        Get
            Dim sTDsc = ""
            If UserGetLabelDsc("ContractBasis", sTDsc) = False Then
                sTDsc = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property ContractBasis_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            Select Case UserCodeCheckVisibility("ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    mTDsc = True
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
#End Region

#Region "Archive"
    ''' <summary>
    ''' Overrides the base Archive flag, so base-class logic that reads Archive sees the model's
    ''' value. Before loading it sees False.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKTeacherContractModel Is Nothing Then
                Return False
            Else
                Return LKTeacherContractModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim sTDsc = ""
            If UserGetLabelDsc("Archive", sTDsc) = False Then
                sTDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sTDsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim mTDsc As Boolean
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    mTDsc = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    mTDsc = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    mTDsc = True
                Case Else
                    mTDsc = False
            End Select
            Return mTDsc
        End Get
    End Property
#End Region

    ''' <summary>
    ''' A display name from the base class GetDisplayName takes priority. Only an empty result falls
    ''' back to the contract description. For example, if GetDisplayName returns "" and
    ''' TeacherContractDsc is "Full time", the name is "Full time".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim sPN = GetDisplayName()
            If sPN = "" Then
                sPN = TeacherContractDsc
            End If

            Return sPN
        End Get
    End Property
#End Region

#Region "Commands"
#End Region

#Region "Methods"
#End Region

#Region "Data Loading"
    ''' <summary>
    ''' Loads the model only when none is held yet. If a model is already present, the call returns
    ''' a new ServerReplyContext at once without fetching, even when ID names a different record.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        If LKTeacherContractModel Is Nothing Then
            ' A fresh proxy is created for each load that actually goes to the server.
            Dim oProxy As New Tortenix.Xperios.DataProxy.TeacherContractProxy
            Dim oModelReply = Await oProxy.TeacherContractLookupItemAsync(ID)

            ' On failure the proxy's reply is converted and returned, and LKTeacherContractModel
            ' stays Nothing. A later call will therefore try the lookup again.
            If oModelReply.Success = False Then
                Return oModelReply.ToServerReplyContext
            Else
                ' Assigning through the property, rather than the base field, raises
                ' PropertyChanged for LKTeacherContractModel.
                LKTeacherContractModel = oModelReply.Model
            End If
        End If

        ' Reached both after a successful fetch and when the model was already loaded, so callers
        ' cannot tell these two cases apart from the reply.
        Return New ServerReplyContext
    End Function
#End Region

End Class
