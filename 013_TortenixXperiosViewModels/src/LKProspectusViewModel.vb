' Wraps one prospectus lookup model for binding. Each data property reads through
' LKProspectusModel, which is stored in the inherited LKBaseModel, and returns fixed values in
' design mode or while no model is set. Each field also has a _Label property, taken from the user
' label hook or else from XperiosLanguage, and a _Visible property that maps the user visibility
' check to a Boolean; some fields are hidden by default when empty. DisplayName and
' LookupIconColour are derived from the data properties. EnsureItemLoadedAsync fills the model
' from ProspectusProxy when the item was created without one, and real values appear only after
' that.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKProspectusViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusViewModel


    ''' <summary>
    ''' Reads and writes the inherited LKBaseModel, so the base class and every typed getter below
    ''' share one model. The setter raises a change only for the name LKProspectusModel, so bindings
    ''' to derived properties such as ProspectusDsc or DisplayName are not notified by it.
    ''' </summary>
    Public Overloads Property LKProspectusModel As LKProspectusModel Implements ILKProspectusViewModel.LKProspectusModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKProspectusModel)
            LKBaseModel = value
            RaisePropertyChanged("LKProspectusModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode is tested before the model, so designer previews never touch the model.
            ' With no model loaded, the same fixed GUID is returned.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProspectusModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProspectusModel.ID
        End Get
    End Property

    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim LabelDesc As String = ""
            ' Each _Label property follows this order: a label supplied through UserGetLabelDsc
            ' wins when that call returns True. Otherwise XperiosLanguage is asked for the field
            ' key, and the readable text is passed as the second argument.
            If UserGetLabelDsc("Prospectus", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
        End Get
    End Property

    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            ' Each _Visible property maps the check the same way: Hide gives False, and Show gives
            ' True. Notspecified gives True here, while some fields below decide by their value.
            ' Any other enum value gives False.
            Select Case UserCodeCheckVisibility("Prospectus")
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

    Public ReadOnly Property ProspectusDsc As System.String Implements ILKProspectusViewModel.ProspectusDsc
        Get
            ' Without a model, this literal text is returned instead of an empty string. So
            ' ProspectusDsc_Visible stays True under Notspecified, and DisplayName can fall back
            ' to this text.
            If Bootstrapper.IsDesignMode Then Return "(ProspectusDsc Value)"
            If LKProspectusModel Is Nothing Then Return "(ProspectusDsc Value)"
            Return LKProspectusModel.ProspectusDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusDsc_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("ProspectusDsc", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
        End Get
    End Property

    Public ReadOnly Property ProspectusDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The description alone decides visibility here. For example, a loaded model
                    ' whose ProspectusDsc is "" hides the field, and "Spring intake" shows it.
                    If Me.ProspectusDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Assignable As System.Boolean Implements ILKProspectusViewModel.Assignable
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKProspectusModel Is Nothing Then Return False
            ' This value also selects LookupIconColour, and it is False whenever no model is
            ' loaded.
            Return LKProspectusModel.Assignable
        End Get
    End Property

    Public ReadOnly Property Assignable_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("Assignable", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("Assignable", "Assignable")
        End Get
    End Property

    Public ReadOnly Property Assignable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Assignable")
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

    Public ReadOnly Property BusinessType As System.Guid Implements ILKProspectusViewModel.BusinessType
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProspectusModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKProspectusModel.BusinessType
        End Get
    End Property

    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("BusinessType", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
        End Get
    End Property

    Public ReadOnly Property BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType")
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

    Public ReadOnly Property SchoolType As System.Nullable(Of System.Guid) Implements ILKProspectusViewModel.SchoolType
        Get
            ' In design mode or without a model, a fixed non-null GUID is returned. Nothing comes
            ' back only when a loaded model's SchoolType has no value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProspectusModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProspectusModel IsNot Nothing AndAlso LKProspectusModel.SchoolType.HasValue Then Return LKProspectusModel.SchoolType
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SchoolType_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("SchoolType", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
        End Get
    End Property

    Public ReadOnly Property SchoolType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, the field shows only when SchoolType has a value.
                    ' Because the no-model branch returns a GUID, an unloaded item reports True.
                    If Me.SchoolType Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolCategory As System.Nullable(Of System.Guid) Implements ILKProspectusViewModel.SchoolCategory
        Get
            ' SchoolCategory uses the same three-way result as SchoolType: a fixed GUID without a
            ' model, the model's value when present, and Nothing otherwise.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProspectusModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKProspectusModel IsNot Nothing AndAlso LKProspectusModel.SchoolCategory.HasValue Then Return LKProspectusModel.SchoolCategory
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("SchoolCategory", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with SchoolType, an unset category hides the field under Notspecified,
                    ' while an unloaded item shows it.
                    If Me.SchoolCategory Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The collection's filter reads this value to drop archived entries when archives are
    ''' excluded. An unloaded item counts as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKProspectusModel Is Nothing Then Return False
            Return LKProspectusModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("Archive", LabelDesc) Then Return LabelDesc

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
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
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As System.String
        Get
            ' GetDisplayName comes first. Only an empty result falls back to ProspectusDsc, so an
            ' unloaded item displays the literal description text.
            Dim _displayName As String = GetDisplayName()
            If _displayName = "" Then Return ProspectusDsc
            Return _displayName

        End Get
    End Property

#Region "Property Functions"

    ''' <summary>
    ''' Assignable True yields "18", and anything else yields "20". Since Assignable is False in
    ''' design mode and without a model, those cases give "20".
    ''' </summary>
    Public ReadOnly Property LookupIconColour As String
        Get
            Select Case Assignable
                Case True
                    Return CStr(18)
                Case Else
                    Return CStr(20)
            End Select
        End Get
    End Property

#End Region

#Region "Custom"

    ''' <summary>
    ''' The parameter ID shadows the ID property inside this method. The server is called only while
    ''' no model is loaded, so repeated calls after a success make no request.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKProspectusModel Is Nothing Then
            ' A new ProspectusProxy is created for each lookup and is not kept.
            Dim serverReply = Await(New ProspectusProxy).ProspectusLookupItemAsync(ID)
            ' On failure, the server reply is converted and returned, and the model stays Nothing,
            ' so a later call retries the fetch.
            If serverReply.Success = False Then Return serverReply.ToServerReplyContext()
            ' Assigning through the property raises the LKProspectusModel change notification for
            ' bindings.
            LKProspectusModel = serverReply.Model
        End If
        ' Both the already-loaded case and a successful fetch return a newly constructed
        ' ServerReplyContext.
        Return New ServerReplyContext
    End Function

#End Region

End Class
