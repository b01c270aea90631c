' Presents one event payment record for editing. The invoice-type field gets display text, a label
' and a visibility flag; each first asks a user-code hook and falls back to built-in defaults when
' the hook declines. Loading and saving go through EventPaymentProxy. Both wrap the server call in
' before/after hooks and stop at the first failed reply. The Modified flag is cleared only after a
' successful load or a fully successful save.
Option Strict Off
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix
Partial Public Class EventPaymentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "DesignModeOnlyConstructor"
    'This creates an instance you can bind to from the XAML Designer
    Public Shared ReadOnly Property EventPaymentViewModel_DesignMode As EventPaymentViewModel
        Get
            ' Builds an instance over an empty collection and an empty model, so the XAML designer
            ' has something to bind to without calling the server.
            Dim tViewModel As New EventPaymentViewModel(New EventPaymentViewModelCollection(), True)
            Dim tModel As New EventPaymentModel
            tViewModel.ItemModelBase = tModel
            Return tViewModel
        End Get
    End Property
#End Region

'**InvoiceTransID_InvoiceType
#Region "InvoiceTransID_InvoiceType Field"

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted() As String
        Get
            Dim tFormattedValue As String = ""
            ' The user hook can supply the text. Otherwise the While True loop acts as a breakable
            ' block: the first matching code sets the text and exits.
            If Not Me.UserGetFormattedValue("InvoiceTransID_InvoiceType", tFormattedValue) Then
                While True

                    If Me.InvoiceTransID_InvoiceType Is Nothing Then
                        tFormattedValue = ""
                        Exit While
                    End If

                    If Me.InvoiceTransID_InvoiceType.Value = 1 Then
                        tFormattedValue = "Pupil Charge"
                        Exit While
                    End If
                    If Me.InvoiceTransID_InvoiceType.Value = 11 Then
                        tFormattedValue = "Audition"
                        Exit While
                    End If
                    If Me.InvoiceTransID_InvoiceType.Value = 12 Then
                        tFormattedValue = "Event"
                        Exit While
                    End If
                    If Me.InvoiceTransID_InvoiceType.Value = 13 Then
                        tFormattedValue = "Study"
                        Exit While
                    End If
                    If Me.InvoiceTransID_InvoiceType.Value = 15 Then
                        tFormattedValue = "Exams Sessions"
                        Exit While
                    End If
                    If Me.InvoiceTransID_InvoiceType.Value = 2 Then
                        tFormattedValue = "Group Membership"
                        Exit While
                    End If
                    If Me.InvoiceTransID_InvoiceType.Value = 3 Then
                        tFormattedValue = "Hire Charge"
                        Exit While
                    End If

                    ' Unlisted codes fall through to an empty string; for example, a value of 14
                    ' displays as "".
                    tFormattedValue = ""

                    Exit While
                End While
            End If
            Return tFormattedValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
        Get
            Dim tLabel As String = ""
            ' The fallback asks the text lookup for key "InvoiceType", with "Invoice Type" as the
            ' default text.
            If Not Me.UserGetLabelDsc("InvoiceTransID_InvoiceType", tLabel) Then
                tLabel = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return tLabel
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                    Return False
                ' Both branches return True, so ShowSelectively shows the field in grid and
                ' non-grid views alike.
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowSelectively
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.GridView Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any visibility value not handled above hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "XXXXLookupList"

#End Region

#Region "ForCodeReferences"
    ''' <summary>
    ''' Stores the ID first, because the mask overload fetches whatever record Me.ID names.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new empty reply is returned and nothing is fetched or
        ' reset.
        If Not Me.UpdateRequired() Then
            Return New ServerReplyContext()
        End If
        ' Lookups are loaded here only when the view model has no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Me.BeforeGetItem()
        Dim tProxy As New EventPaymentProxy
        Dim tReply As ServerModelReplyContext(Of EventPaymentModel) = Await tProxy.GetEventPaymentAsync(Me.ID, False)
        ' On a failed reply, the current model is left in place and the proxy's reply is returned
        ' as it is.
        If tReply.Success Then
            ' A successful call that returns no model is turned into a failure, with a not-found
            ' error naming the ID.
            If tReply.Model Is Nothing Then
                tReply.ResultInformation = ""
                tReply.Success = False
                tReply.ErrorContext = New ErrorContext(String.Format("EventPayment with ID {0} not found", Me.ID), "", "")
                Return tReply.ToServerReplyContext()
            End If
            Me.ItemModel = tReply.Model
            Me.LoadLinkedTables()
            Me.AfterGetItem()
            ' An empty property name signals that every property changed, so all bindings refresh.
            ' Modified is then cleared, so the freshly loaded state counts as unedited.
            Me.RaisePropertyChanged("")
            Me.Modified = False
        End If
        Return tReply.ToServerReplyContext()
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Validation, the before-update hook, the server update and the after-update hook run in
        ' this order. The first reply that fails is returned and the later steps are skipped.
        Dim tReply As ServerReplyContext = Me.OKToSave()
        If Not tReply.Success Then
            Return tReply
        End If
        tReply = Await Me.BeforeUpdateUserCode()
        If Not tReply.Success Then
            Return tReply
        End If
        Dim tProxy As New EventPaymentProxy
        tReply = Await tProxy.UpdateEventPaymentAsync(Me.ItemModel, False)
        If Not tReply.Success Then
            Return tReply
        End If
        tReply = Await Me.AfterUpdateUserCode()
        ' If the after-update hook fails, the server update has already happened, but Modified
        ' stays set.
        If tReply.Success Then
            Me.Modified = False
            Return tReply
        End If
        Return tReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to fetch, so the flag is set and True is returned at once.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
