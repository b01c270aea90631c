Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

''' <summary>
''' Lookup row for one LKHolidayAllowanceModel. Each field has a value, a label and a visibility
''' flag, and the label and flag can be overridden by user settings.
''' </summary>
Public Class LKHolidayAllowanceViewModel
    Inherits LKBaseViewModel
    Implements ILKHolidayAllowanceViewModel

#Region "Properties - Overrides"

    ''' <summary>
    ''' The unique identifier (GUID) of the lookup model. Returns an empty GUID if in design mode or if the model is null.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In the designer, or before a model is set, this gives the empty GUID rather than
            ' failing on a missing model.
            If Bootstrapper.IsDesignMode OrElse LKHolidayAllowanceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKHolidayAllowanceModel.ID
        End Get
    End Property

#End Region

#Region "Properties - Model"

    ''' <summary>
    ''' Gets or sets the model for the LK HolidayAllowance entity. When set, raises the PropertyChanged event for the LKHolidayAllowanceModel property.
    ''' </summary>
    Public Property LKHolidayAllowanceModel As LKHolidayAllowanceModel Implements ILKHolidayAllowanceViewModel.LKHolidayAllowanceModel
        Get
            ' The model is kept in the base LKBaseModel, so base members work on the same
            ' instance.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKHolidayAllowanceModel)
            Me.LKBaseModel = value
            RaisePropertyChanged("LKHolidayAllowanceModel")
        End Set
    End Property

#End Region

#Region "Properties - HolidayAllowance"

    ''' <summary>
    ''' The label for the HolidayAllowance field, obtained either from the user or, if not available, from the language file or a default value.
    ''' </summary>
    Public ReadOnly Property HolidayAllowance_Label As String
        Get
            Dim tmp As String = ""
            ' UserGetLabelDsc fills tmp when it returns True. Otherwise the language string keyed
            ' by the field name is used, with the English text as its default.
            If Not UserGetLabelDsc("HolidayAllowance", tmp) Then Return XperiosLanguage.GetLanguageString("HolidayAllowance", "Holiday Allowance")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Determines the visibility of the HolidayAllowance property based on user-defined code or default settings.
    ''' </summary>
    Public ReadOnly Property HolidayAllowance_Visible As Boolean
        Get
            ' Only Hide hides the field. Show and Notspecified both show it, and any other value
            ' hides it.
            Select Case UserCodeCheckVisibility("HolidayAllowance")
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

#End Region

#Region "Properties - ContactID"

    ''' <summary>
    ''' Gets the GUID identifier of the contact associated with the LK HolidayAllowance. Returns an empty GUID if in design mode or if the entity model is null.
    ''' </summary>
    Public ReadOnly Property ContactID As Guid Implements ILKHolidayAllowanceViewModel.ContactID
        Get
            ' Empty GUID in the designer or before a model is set, as for ID.
            If Bootstrapper.IsDesignMode OrElse LKHolidayAllowanceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKHolidayAllowanceModel.ContactID
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the contact identifier, retrieving it from the user-defined labels or, if not available, from the language resources.
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("ContactID", tmp) Then Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the contact identifier should be visible based on user-defined code and settings.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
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

#End Region

#Region "Properties - AllowanceYear"

    ''' <summary>
    ''' Gets the allowance year from the LK holiday allowance model.
    ''' </summary>
    Public ReadOnly Property AllowanceYear As Integer Implements ILKHolidayAllowanceViewModel.AllowanceYear
        Get
            ' The placeholder is 1, not 0, so the zero check in AllowanceYear_Visible keeps the
            ' field visible when there is no model.
            If Bootstrapper.IsDesignMode OrElse LKHolidayAllowanceModel Is Nothing Then Return 1
            Return LKHolidayAllowanceModel.AllowanceYear
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the AllowanceYear property.
    ''' </summary>
    Public ReadOnly Property AllowanceYear_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AllowanceYear", tmp) Then Return XperiosLanguage.GetLanguageString("AllowanceYear", "Allowance Year")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the AllowanceYear property is visible based on user code and whether the AllowanceYear value is not zero.
    ''' </summary>
    Public ReadOnly Property AllowanceYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowanceYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When user code leaves it unspecified, a year of 0 hides the field. An
                    ' explicit Show displays it even when the year is 0.
                    If AllowanceYear = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Properties - AllowanceDays"

    ''' <summary>
    ''' Gets the number of allowed holiday days from the LKHolidayAllowanceModel.
    ''' </summary>
    Public ReadOnly Property AllowanceDays As Integer Implements ILKHolidayAllowanceViewModel.AllowanceDays
        Get
            ' The placeholder is 1 so the zero check in AllowanceDays_Visible does not hide the
            ' field when there is no model.
            If Bootstrapper.IsDesignMode OrElse LKHolidayAllowanceModel Is Nothing Then Return 1
            Return LKHolidayAllowanceModel.AllowanceDays
        End Get
    End Property

    ''' <summary>
    ''' Gets the label for the AllowanceDays property.
    ''' </summary>
    Public ReadOnly Property AllowanceDays_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("AllowanceDays", tmp) Then Return XperiosLanguage.GetLanguageString("AllowanceDays", "Allowance Days")
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the number of allowed holiday days is visible based on user code and whether the value is not zero.
    ''' </summary>
    Public ReadOnly Property AllowanceDays_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AllowanceDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, 0 days hides the field. Show overrides this.
                    If AllowanceDays = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return MyBase.GetDisplayName()
        End Get
    End Property

#Region "Methods - Base"

    ''' <summary>
    ''' The server is called only while no model is set. Once one is present the ID argument is
    ''' ignored.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKHolidayAllowanceModel IsNot Nothing Then Return New ServerReplyContext()
        Dim tmp As ServerLKModelReplyContext(Of LKHolidayAllowanceModel) = Await New DataProxy.HolidayAllowanceProxy().HolidayAllowanceLookupItemAsync(ID)
        ' On failure the model stays Nothing, so a later call tries the load again.
        If Not tmp.Success Then Return tmp.ToServerReplyContext()
        Me.LKHolidayAllowanceModel = tmp.Model
        ' Both the already-loaded path and a successful load return a fresh ServerReplyContext.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
