' Backs a payment vehicle screen with read-only card details taken from its linked payment
' schedule, and loads both the vehicle and that schedule. GetItemAsync fetches the vehicle into
' ItemModel, loads linked tables, runs the after-load hook and clears Modified.
' EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync reads ItemModel.PaymentSchedule, so it only
' does anything once the item is loaded. It then stores the lookup in
' PaymentSchedule_PaymentScheduleLK, which every value property reads. Each field also has a Label
' property, where a user label wins over the language string, and a Visible property driven by the
' user visibility setting and the view mode.
Imports Tortenix.Xperios.DataProxy

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

    Public ReadOnly Property PaymentSchedule_CardAttached_Label As String
        Get
            ' Starts empty and is returned as is only if neither source supplies text;
            ' UserGetLabelDsc gets the first chance to provide a user-defined label.
            Dim Label As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CardAttached", Label) Then
                ' Reached when no user-defined label is reported; the key is the bare field name,
                ' and the plain English text is passed with it.
                Label = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardAttached_Visible As Boolean
        Get
            ' Unlike the other Visible properties, Notspecified here does not depend on a value or
            ' the view mode, so the field shows unless a user setting hides it.
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardAttached")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblPaymentSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CustomerRef As String
        Get
            ' In the designer there is no loaded schedule, so a fixed placeholder shows where the
            ' value would go.
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerRef Value)"
            Else
                ' Returns Nothing while the schedule lookup has not been loaded, because of the
                ' null-conditional access.
                Return PaymentSchedule_PaymentScheduleLK?.CustomerRef
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CustomerRef_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CustomerRef", Label) Then
                Label = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without an explicit user setting, an empty value is hidden only when
                    ' viewing; in any other mode the field stays visible so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so an unloaded lookup
                        ' (value Nothing) also hides the field in View mode.
                        If PaymentSchedule_CustomerRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column CardTransRef of tblPaymentSchedule with an editor
    ''' limit of 100 characters.
    ''' </summary>
    <Core.VSEditor("tblPaymentSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property PaymentSchedule_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardTransRef Value)"
            Else
                Return PaymentSchedule_PaymentScheduleLK?.CardTransRef
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardTransRef_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CardTransRef", Label) Then
                Label = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as CustomerRef: in View mode, an empty or Nothing value hides
                        ' the field unless a user setting says Show.
                        If PaymentSchedule_CardTransRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Editor limit of 4 characters for column Last4Digits of tblPaymentSchedule.
    ''' </summary>
    <Core.VSEditor("tblPaymentSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property PaymentSchedule_Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Last4Digits Value)"
            Else
                Return PaymentSchedule_PaymentScheduleLK?.Last4Digits
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Last4Digits_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Last4Digits", Label) Then
                Label = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, with the lookup not yet loaded, this reads Nothing, which
                        ' equals "", so the field is hidden in View mode.
                        If PaymentSchedule_Last4Digits = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblPaymentSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardType Value)"
            Else
                Return PaymentSchedule_PaymentScheduleLK?.CardType
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardType_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CardType", Label) Then
                Label = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PaymentSchedule_CardType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Editor limit of 5 characters for column Expires of tblPaymentSchedule.
    ''' </summary>
    <Core.VSEditor("tblPaymentSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property PaymentSchedule_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Expires Value)"
            Else
                Return PaymentSchedule_PaymentScheduleLK?.Expires
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Expires_Label As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Expires", Label) Then
                Label = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the other fields, an empty value only hides the field in View
                        ' mode.
                        If PaymentSchedule_Expires = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Async Function EnsurePaymentSchedule_PaymentScheduleLKLoadedAsync() As Task
        ' Without an item or a schedule ID there is nothing to look the schedule up by, so nothing
        ' is requested.
        If ItemModel Is Nothing OrElse ItemModel.PaymentSchedule Is Nothing Then Return
        ' A new proxy is built on each call; the lookup is requested whenever a schedule ID
        ' exists, even if PaymentSchedule_PaymentScheduleLK is already set.
        Dim Reply As Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKPaymentScheduleModel)
        Dim LKProxy As Tortenix.Xperios.DataProxy.PaymentScheduleProxy = New Tortenix.Xperios.DataProxy.PaymentScheduleProxy(UseMaster, False)
        Reply = Await LKProxy.PaymentScheduleLookupItemAsync(ItemModel.PaymentSchedule.Value)
        ' On a failed reply the existing lookup, if any, is left as it was, so callers see either
        ' the previous schedule or Nothing.
        If Reply.Success Then PaymentSchedule_PaymentScheduleLK = New LKPaymentScheduleViewModel With {.LKPaymentScheduleModel = Reply.Model}
    End Function

    Public Async Function EnsureItemLoadedAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' A request goes out only when no item is held yet; the mask of 0 goes through the
        ' overload below, which uses the PaymentVehicle ID.
        If ItemModel Is Nothing Then
            Dim Reply As Tortenix.Xperios.Core.ServerReplyContext
            Reply = Await GetItemAsync(0)
            Return Reply
        Else
            ' An item is already present, so a new reply context is returned without contacting
            ' the server.
            Return New Tortenix.Xperios.Core.ServerReplyContext
        End If
    End Function

    Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Routes to the ID overload with this view model's own PaymentVehicle value as the ID.
        Return Await GetItemAsync(PaymentVehicle, IncludeDependantsMask)
    End Function

    Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The mask is stored on the instance before any other step, so it is in place for
        ' everything that follows in this load.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync says no update is needed, nothing is fetched and ItemModel and
        ' Modified stay unchanged.
        If Await UpdateRequiredAsync() = False Then Return New Tortenix.Xperios.Core.ServerReplyContext

        ' A standalone instance loads its own lookups; an item held by a parent collection skips
        ' this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        Dim Reply = Await New DataProxy.PaymentVehicleProxy(UseMaster, False).GetPaymentVehicleModelAsync(ID)
        If Reply.Success Then
            ' The server can report success yet return no model; this is turned into a failure.
            ' For example, an unknown Guid gives Success False with the message "PaymentVehicle
            ' with ID <guid> not found".
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("PaymentVehicle with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext
            End If
            ' Assigned before loading linked tables and running AfterGetItemAsync, so both of
            ' those steps see the newly fetched model.
            ItemModel = Reply.Model

            ' The replies from the linked-table load and the after-load hook are not inspected;
            ' only the main fetch decides the returned result.
            Dim LTReply = Await LoadLinkedTablesAsync()


            Dim IReply = Await AfterGetItemAsync()

            ' Cleared last, so changes made while linked tables load or during the after-load hook
            ' do not leave the item marked as edited.
            Me.Modified = False
        End If
        ' On a failed fetch, the reply is passed back as is, and ItemModel and Modified keep their
        ' previous values.
        Return Reply.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of Core.ServerReplyContext)
        ' Completes at once with an empty reply context; no linked tables are fetched here.
        Dim Reply = Await Task.FromResult(New Core.ServerReplyContext)

        Return Reply
    End Function


End Class
