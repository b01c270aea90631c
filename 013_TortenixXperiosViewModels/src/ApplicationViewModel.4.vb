' Exposes read-only fields of the linked invoice and of the interest-source lookup, each paired
' with a label property and a visibility property, and loads the application item from the server.
' Labels take a user override from UserGetLabelDsc, else a language string. Visibility applies the
' per-field result of UserCodeCheckVisibility, and under UseDefault some fields hide in View mode
' when empty. The interest-source lookup comes from the parent view model, the parent collection's
' list or this item's own list, and is cached in m_InterestSource_InterestSourceLK. GetItemAsync
' stores the mask, checks UpdateRequiredAsync, loads lookups only when standalone, fetches the
' model, then loads linked tables and clears Modified.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Public Properties "

    Public ReadOnly Property InvoiceTransID_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            ' Invisible gives False, while Visible and UseDefault both give True. Any other enum
            ' value falls to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_ExamSessionInvoice")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType_TermlyInvoice")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "PaymentSchedule")>
    Public ReadOnly Property InvoiceTransID_PaymentSchedule As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional gives a Nothing Guid? when no invoice lookup is resolved,
                ' so PaymentSchedule_Visible hides the field in View mode.
                Return Me.InvoiceTransID_DLInvoiceLK?.PaymentSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Label As String
        Get
            Dim labelText As String = ""
            ' Used when no user label override is found. The language string keyed
            ' "PaymentSchedule" is then read, with "Payment Schedule" passed as its second
            ' argument.
            If Not Me.UserGetLabelDsc("InvoiceTransID_PaymentSchedule", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaymentSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_PaymentSchedule")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Under UseDefault, only View mode hides the field, and only when the schedule
                    ' has no value. Every other view mode shows it.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.InvoiceTransID_PaymentSchedule.HasValue Then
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

    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public ReadOnly Property InvoiceTransID_CreatedBy As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim invoiceLK As LKDLInvoiceViewModel = Me.InvoiceTransID_DLInvoiceLK
                If invoiceLK Is Nothing Then
                    ' The property type is a non-nullable Guid, so Nothing here converts to the
                    ' default Guid value rather than a null.
                    Return Nothing
                Else
                    Return invoiceLK.CreatedBy
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Label As String
        Get
            Dim labelText As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_CreatedBy", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_CreatedBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_CreatedBy")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "Tags", MaxLength:=4000)>
    Public ReadOnly Property InvoiceTransID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' Gives Nothing when there is no invoice lookup, and Tags_Visible treats that the
                ' same as an empty string.
                Return Me.InvoiceTransID_DLInvoiceLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Label As String
        Get
            Dim labelText As String = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID_Tags", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID_Tags")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic, Nothing = "" is True, so a missing invoice lookup and
                        ' empty tags both hide the field in View mode.
                        If Me.InvoiceTransID_Tags = "" Then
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
    ''' The getter resolves the lookup item for the InterestSource key and returns Nothing when the
    ''' key is Nothing. If the parent updateable view model is exactly InterestSourceViewModel, that
    ''' parent's lookup is returned without an ID check. Otherwise the item is searched in the
    ''' parent collection's list when attached, else in this item's own list.
    ''' </summary>
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            If Not Me.InterestSource Is Nothing Then
                ' GetType() Is GetType(...) matches the exact type only, so a subclass of
                ' InterestSourceViewModel does not take this branch.
                If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(InterestSourceViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
                ElseIf Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.InterestSourceLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.InterestSourceLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused while its ID still equals InterestSource. A
                    ' changed key forces a linear search, and the first match replaces the cache.
                    If Me.m_InterestSource_InterestSourceLK Is Nothing OrElse Me.m_InterestSource_InterestSourceLK.ID <> Me.InterestSource Then
                        If Not Me.ParentCollection Is Nothing Then
                            For Each lookupItem As LKInterestSourceViewModel In Me.ParentCollection.InterestSourceLK
                                If lookupItem.ID = Me.InterestSource Then
                                    Me.m_InterestSource_InterestSourceLK = lookupItem
                                    Return Me.m_InterestSource_InterestSourceLK
                                End If
                            Next
                        Else
                            For Each lookupItem As LKInterestSourceViewModel In Me.InterestSourceLK
                                If lookupItem.ID = Me.InterestSource Then
                                    Me.m_InterestSource_InterestSourceLK = lookupItem
                                    Return Me.m_InterestSource_InterestSourceLK
                                End If
                            Next
                        End If
                    End If
                    Return Me.m_InterestSource_InterestSourceLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKInterestSourceViewModel)
            ' Assigning Nothing only clears the cache. It leaves InterestSource and the modified
            ' flags untouched.
            Me.m_InterestSource_InterestSourceLK = value
            If Not Me.m_InterestSource_InterestSourceLK Is Nothing Then
                ' Comparing against a Nothing nullable yields Nothing rather than True, so the
                ' explicit Is Nothing test is needed for the first assignment to happen.
                If Me.InterestSource <> Me.m_InterestSource_InterestSourceLK.ID OrElse Me.InterestSource Is Nothing Then
                    Me.InterestSource = Me.m_InterestSource_InterestSourceLK.ID
                    ' An attached item reports the change on its parent collection. A standalone
                    ' item marks itself as modified instead.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Gives Nothing whenever the getter above resolves no lookup item.
                Return Me.InterestSource_InterestSourceLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InterestSourceDsc Value)"
            Else
                ' Gives Nothing when no lookup resolves, and the visibility property below hides
                ' that case in View mode.
                Return Me.InterestSource_InterestSourceLK?.InterestSourceDsc
            End If
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not Me.UserGetLabelDsc("InterestSource_InterestSourceDsc", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Because Nothing = "" is True, both an unresolved lookup and an empty
                        ' description hide the field in View mode.
                        If Me.InterestSource_InterestSourceDsc = "" Then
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

    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Read once into a local, so the lookup resolution and any search run a single
                ' time per read.
                Dim interestSourceItem As LKInterestSourceViewModel = Me.InterestSource_InterestSourceLK
                If interestSourceItem Is Nothing Then
                    Return False
                Else
                    Return interestSourceItem.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim labelText As String = ""
            If Not Me.UserGetLabelDsc("InterestSource_Archive", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource_Archive")
                Case CheckVisibilityEnum.Invisible
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Fetches from the server only when no ItemModel is held, using a zero dependants mask.
    ''' Otherwise it returns an empty reply without any server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync(0)
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Delegates to the ID overload, using this item's ApplicationID as the key.
        Return Await Me.GetItemAsync(Me.ApplicationID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored on the instance first, because the proxy call below reads
        ' Me.IncludeDependantsMask rather than the parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the method returns a new empty reply and leaves ItemModel
        ' and Modified as they were.
        If Not Await Me.UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        ' Only a standalone item loads its own lookups. Attached items use the lists on their
        ' parent collection, as the interest-source getter does.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Me.BeforeGetItem()
        Dim reply As ServerModelReplyContext(Of ApplicationModel) = Await New ApplicationProxy(Me.UseMaster, False).GetApplicationModelAsync(ID, Me.IncludeDependantsMask)
        If reply.Success Then
            ' The server can report success with no model. That case is turned into a failure
            ' whose error names the requested ID, for example "Application with ID {ID} not
            ' found".
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("Application with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ' The model is set before linked tables load and before AfterGetItemAsync runs, in
            ' that order. Modified is cleared last, so changes made during loading do not leave
            ' the item flagged as modified.
            Me.ItemModel = reply.Model
            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync()
            Me.Modified = False
        End If
        ' A failed reply is passed through without replacing ItemModel or changing Modified.
        Return reply.ToServerReplyContext()
    End Function

#End Region

End Class
