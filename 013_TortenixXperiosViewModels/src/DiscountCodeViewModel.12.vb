' Customizes how a discount code is shown and loaded. The visibility rules show the activity,
' event, audition and exam-session fields only while the service type is checked, and most of them
' also need a matching category. The label and the value format are overridden for single
' properties. Loading runs GetItemAsync(ID), then GetItemAsync(mask): an update check, loading
' lookups, fetching through a DiscountCodeProxy, linked tables, the after-get hook and finally
' clearing Modified. Once lookups finish loading, change notifications for the visibility
' properties make bindings re-query these rules.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class DiscountCodeViewModel


    ''' <summary>
    ''' Provide ability to change Security, Display, Edit, Required, Enabled characteristics for the UI
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <returns></returns>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' Names not listed here return Notspecified, not OK or Hidden.
        Select Case PropertyName
            ' Section and level depend only on the checkbox, whatever the category is.
            Case "ActivitySection", "ActivityLevel"
                Return If(ServiceType_IsChecked, TortenixCoreEnums.CheckVisibilityEnum.OK,
                    TortenixCoreEnums.CheckVisibilityEnum.Hidden)

            Case "ActivityPlan"
                ' The If is nested, so an unchecked service type hides the field whatever its
                ' category. A checked type with category Event hides ActivityPlan here but shows
                ' EventID below.
                Return If(ServiceType_IsChecked,
                    If(ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Activity,
                    TortenixCoreEnums.CheckVisibilityEnum.OK, TortenixCoreEnums.CheckVisibilityEnum.Hidden),
                    TortenixCoreEnums.CheckVisibilityEnum.Hidden)

            Case "EventID"
                Return If(ServiceType_IsChecked, If(ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Event,
                    TortenixCoreEnums.CheckVisibilityEnum.OK, TortenixCoreEnums.CheckVisibilityEnum.Hidden),
                    TortenixCoreEnums.CheckVisibilityEnum.Hidden)

            Case "Audition"
                Return If(ServiceType_IsChecked,
                    If(ServiceType_ServiceTypeCategory = ServiceTypeCategoryEnum.Audition,
                    TortenixCoreEnums.CheckVisibilityEnum.OK, TortenixCoreEnums.CheckVisibilityEnum.Hidden),
                    TortenixCoreEnums.CheckVisibilityEnum.Hidden)

            Case "ExamSession"
                Return If(ServiceType_IsChecked, If(ServiceType_ServiceTypeCategory =
                        ServiceTypeCategoryEnum.ExamSession, TortenixCoreEnums.CheckVisibilityEnum.OK,
                    TortenixCoreEnums.CheckVisibilityEnum.Hidden), TortenixCoreEnums.CheckVisibilityEnum.Hidden)

            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "DiscountCodeDsc"

                ' Falls back to the given English text when no language string is found.
                FormattedValue = XperiosLanguage.GetLanguageString("DiscountCodeDesc", "Discount Code Desc")
                Return True

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    '''     Provide ability to change the presentation format for a given Codeline Value
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <returns></returns>
    Public Overrides Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) _
        As Boolean
        Select Case PropertyName
            Case "DiscountCodeValue"
                ' Type "P" formats as a percentage, so 12.5 becomes "12.50%". Because "##"
                ' suppresses leading zeros, 0.5 becomes ".50%". Any other type uses the current
                ' culture's currency format.
                Select Case DiscountCodeType
                    Case "P"
                        FormattedValue = $"{DiscountCodeValue:##.00}%"
                    Case Else
                        FormattedValue = $"{DiscountCodeValue:c}"
                End Select

                Return True

            Case Else
                Return False
        End Select
    End Function

    Public Overrides Function LoadLookupsCompletedAsync() As Task(Of Boolean)
        ' Raised after lookups load, because the visibility rules depend on service type data that
        ' may only now be available.
        RaisePropertyChanged(NameOf(ActivitySection_Visible))
        RaisePropertyChanged(NameOf(ActivityLevel_Visible))
        RaisePropertyChanged("ActivityPlan_Visible")
        RaisePropertyChanged(NameOf(Audition_Visible))
        RaisePropertyChanged(NameOf(ExamSession_Visible))
        RaisePropertyChanged(NameOf(EventID_Visible))

        Return MyBase.LoadLookupsCompletedAsync
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid,
        Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first, because the other overload passes Me.ID to the proxy.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' This is the main function that loads data into the ItemModel and DataTransferModel objects
    ''' It should normallly be overridden in each ViewModel
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Controls whether dependants are returned</param>
    ''' <returns></returns>
    Public Overrides Async Function GetItemAsync(
        Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Check that lookups are loaded. If they are not, load them.
        If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext

        Dim vm = Me
        vm.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        Dim result = Await New DiscountCodeProxy(UseMaster, False).GetDiscountCodeModelAsync(ID)

        ' A failed proxy call is returned unchanged, and the hooks and the Modified reset are
        ' skipped.
        If result.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error.
            If result.Model Is Nothing Then
                result.ResultInformation = ""
                result.Success = False
                result.ErrorContext = New ErrorContext($"DiscountCode with ID {ID} not found", "", "")
                Return result.ToServerReplyContext
            Else
                ItemModel = result.Model

                Await LoadLinkedTablesAsync()

                Await AfterGetItemAsync()
                ' Cleared after the hooks, so values they set do not leave the item marked as
                ' modified.
                MyBase.Modified = False
            End If
        End If

        Return result.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim result As ServerLKModelReplyContext(Of LKDiscountCodeModel)
        Using DiscountCodeProxy = New DiscountCodeProxy(UseMaster, False)
            ' The lookup view model is created only on first use and then reused.
            If LKViewModel Is Nothing Then LKViewModel = New LKDiscountCodeViewModel()
            result = Await DiscountCodeProxy.DiscountCodeLookupItemAsync(ID)
        End Using

        ' Lookups reload only when the fetch succeeded, but the result is returned either way.
        If result.Success Then
            LKDiscountCodeViewModel.LKDiscountCodeModel = result.Model
            Await LoadLookupsAsync()
        End If

        Return result
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' There are no linked tables, so this completes at once with an empty reply.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
End Class
