Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Lookup item for one bank holiday. The model is kept in the base LKBaseModel, and design mode or
''' a missing model gives placeholder values instead of failing.
''' </summary>
Public Class LKBankHolidayViewModel
    Inherits LKBaseViewModel
    Implements ILKBankHolidayViewModel
#Region "Properties"

    '************************************************************************************************************
    'Property: LKBankHolidayModel() As LKBankHolidayModel
    '
    'Description:   Gets/Sets the lookup bank holiday model.
    ' 
    '************************************************************************************************************
    Public Property LKBankHolidayModel() As LKBankHolidayModel Implements ILKBankHolidayViewModel.LKBankHolidayModel
        Get
            ' Reads the base-class field, so base members and this property always share one
            ' model.
            Return LKBaseModel
        End Get
        Set(ByVal value As LKBankHolidayModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKBankHolidayModel))
        End Set
    End Property

    '************************************************************************************************************
    'Property: ID() As Guid
    '
    '************************************************************************************************************
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' In design mode, or before a model is loaded, the ID is the EMPTYGUID constant, so
            ' the item can still be bound and compared.
            If Bootstrapper.IsDesignMode OrElse LKBankHolidayModel Is Nothing Then
                Return Guid.Empty
            Else
                Return LKBankHolidayModel.ID
            End If
        End Get
    End Property

    '************************************************************************************************************
    'Property: BankHoliday_Lable() As String
    '
    'Description:   Gets the language value for the property on this lookup.
    ' 
    '************************************************************************************************************
    Public ReadOnly Property BankHoliday_Label() As String
        Get
            Dim Result As String = ""
            ' A user-defined label takes priority; otherwise the translated string is used,
            ' falling back to "Bank Holiday".
            If Not UserGetLabelDsc("BankHoliday", Result) Then Result = XperiosLanguage.GetLanguageString("BankHoliday", "Bank Holiday")
            Return Result
        End Get
    End Property

    '************************************************************************************************************
    'Property: BankHoliday_Visible() As Boolean 
    '
    'Description:   Gets if Bank Holiday should be shown or hidden.
    ' 
    '************************************************************************************************************
    Public ReadOnly Property BankHoliday_Visible() As Boolean
        Get
            ' Notspecified counts as shown, and any value other than the three listed hides the
            ' field.
            Select Case UserCodeCheckVisibility("BankHoliday")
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


    '************************************************************************************************************
    'Property: HolidayDate() As Date
    '
    '************************************************************************************************************
    Public ReadOnly Property HolidayDate() As Date Implements ILKBankHolidayViewModel.HolidayDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKBankHolidayModel Is Nothing Then
                ' The placeholder date is not Date.MinValue, so HolidayDate_Visible still shows
                ' the field in design mode when visibility is Notspecified.
                Return New Date(2000, 1, 1)
            Else
                Return LKBankHolidayModel.HolidayDate
            End If
        End Get
    End Property

    '************************************************************************************************************
    'Property: HolidayDate_Formatted() As String
    '
    'Description:   Gets the formatted value for Holiday Date.
    ' 
    '************************************************************************************************************
    Public ReadOnly Property HolidayDate_Formatted() As String
        Get
            Dim Result As String = ""
            ' A user-defined format takes priority. Otherwise the month abbreviation follows the
            ' UI culture and the year has only two digits, so dates a century apart format the
            ' same.
            If Not UserGetFormattedValue("HolidayDate", Result) Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HolidayDate)
            Return Result
        End Get
    End Property

    '************************************************************************************************************
    'Property: HolidayDate_Lable() As String
    '
    'Description:   Gets the language value for the property on this lookup.
    ' 
    '************************************************************************************************************
    Public ReadOnly Property HolidayDate_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("HolidayDate", Result) Then Result = XperiosLanguage.GetLanguageString("HolidayDate", "Holiday Date")
            Return Result
        End Get
    End Property

    '************************************************************************************************************
    'Property: HolidayDate_Visible() As Boolean 
    '
    'Description:   Gets if Holiday Date should be shown or hidden.
    ' 
    '************************************************************************************************************
    Public ReadOnly Property HolidayDate_Visible() As Boolean
        Get
            ' Unlike BankHoliday_Visible, Notspecified here also depends on whether a date is set.
            Select Case UserCodeCheckVisibility("HolidayDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Date.MinValue is treated as no date, so an unset date is hidden unless
                    ' visibility is explicitly Show.
                    If HolidayDate = Date.MinValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '************************************************************************************************************
    'Property: DisplayName() As String
    '
    'Description:   Get the Display representation for this Bank Holiday.
    ' 
    '************************************************************************************************************
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region '/Properties

#Region "Public Methods"
    '************************************************************************************************************
    'Function: 	EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    '
    'Parameters:	ID
    '
    'Description:   This function is used to ensure that the Class "BusinessModel" item is loaded.
    '               Should check to see if the model is NOT loaded and then attempt to load the model.
    ' 
    '************************************************************************************************************
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        'Check to see if the LKBankHolidayModel is Nothing
        If LKBankHolidayModel Is Nothing Then
            'Set the LKBankHolidayModel
            Dim OperationResult As ServerLKModelReplyContext(Of LKBankHolidayModel) = Await New BankHolidayProxy().BankHolidayLookupItemAsync(ID)

            'Ensure success
            If Not OperationResult.Success Then
                ' On failure the model stays Nothing, so a later call asks the server again.
                Return OperationResult.ToServerReplyContext()
            Else
                ' Assigning through the property raises the LKBankHolidayModel change
                ' notification.
                LKBankHolidayModel = OperationResult.Model
            End If
        End If

        'Return to the calling code with the result
        Return New ServerReplyContext()
    End Function

#End Region '/Public Methods
End Class
