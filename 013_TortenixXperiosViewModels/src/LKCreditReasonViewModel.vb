' Wraps one credit-reason lookup record for display, exposing its description, archive flag and ID
' together with a label and a visibility flag for each field. The record lives in the base class's
' LKBaseModel slot, reached through the typed LKCreditReasonModel property. EnsureItemLoadedAsync
' fills that slot from CreditReasonProxy only while it is still empty. The value getters fall back
' to fixed defaults in design mode or when no record is set, so bindings work before loading. Each
' label prefers a user-defined description and otherwise uses a language-string lookup. Each
' visibility flag comes from UserCodeCheckVisibility for the field's name.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKCreditReasonViewModel : Inherits LKBaseViewModel : Implements ILKCreditReasonViewModel

    ''' <summary>
    ''' Loads at most once: when a record is already set, it returns a new default reply whatever ID
    ''' is passed, so a different ID does not replace the record. When the proxy fails, the record
    ''' stays Nothing and the failed reply is passed back through ToServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKCreditReasonModel Is Nothing Then
            Dim mPP As New CreditReasonProxy
            Dim mReply As ServerLKModelReplyContext(Of LKCreditReasonModel) = Await mPP.CreditReasonLookupItemAsync(ID)
            If mReply.Success = False Then Return mReply.ToServerReplyContext
            ' Assigning through the property, not LKBaseModel directly, raises the change
            ' notification so bound views refresh.
            LKCreditReasonModel = mReply.Model
        End If

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' There is no separate field here, so the base class's LKBaseModel and this typed property
    ''' always refer to the same object.
    ''' </summary>
    Public Property LKCreditReasonModel As LKCreditReasonModel Implements ILKCreditReasonViewModel.LKCreditReasonModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKCreditReasonModel)
            LKBaseModel = value
            RaisePropertyChanged("LKCreditReasonModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKCreditReasonModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCreditReasonModel.ID
        End Get
    End Property

    Public ReadOnly Property CreditReason_Label As String
        Get
            Dim mlabel As String = ""
            ' mlabel is handed to UserGetLabelDsc, and it is replaced with the language string for
            ' the key only when that call returns False.
            If UserGetLabelDsc("CreditReason", mlabel) = False Then
                mlabel = XperiosLanguage.GetLanguageString("CreditReason", "Credit Reason")
            End If
            Return mlabel
        End Get
    End Property

    Public ReadOnly Property CreditReason_Visible As Boolean
        Get
            Dim checkResult As TortenixCoreEnums.CheckVisibilityEnum
            checkResult = UserCodeCheckVisibility("CreditReason")
            ' Hide maps to False, while Show and Notspecified both map to True. Any other enum
            ' value falls through to False.
            Select Case checkResult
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

    Public ReadOnly Property CreditReasonDsc As String Implements ILKCreditReasonViewModel.CreditReasonDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKCreditReasonModel Is Nothing Then Return "(CreditReasonDsc Value)"
            Return LKCreditReasonModel.CreditReasonDsc
        End Get
    End Property

    Public ReadOnly Property CreditReasonDsc_Label As String
        Get
            Dim mlabel As String = ""
            If UserGetLabelDsc("CreditReasonDsc", mlabel) = False Then
                mlabel = XperiosLanguage.GetLanguageString("CreditReasonDsc", "Credit Reason")
            End If
            Return mlabel
        End Get
    End Property

    Public ReadOnly Property CreditReasonDsc_Visible As Boolean
        Get
            Dim checkResult As TortenixCoreEnums.CheckVisibilityEnum
            checkResult = UserCodeCheckVisibility("CreditReasonDsc")
            ' Unlike the other fields, Notspecified shows this field only when it has text. VB
            ' string equality treats Nothing as "", so an empty or missing description hides it.
            ' The design-mode text is non-empty, so the field shows in the designer.
            Select Case checkResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CreditReasonDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' An unloaded item reports not archived, so the collection's archive filters keep it.
            If Bootstrapper.IsDesignMode OrElse LKCreditReasonModel Is Nothing Then Return False
            Return LKCreditReasonModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim mlabel As String = ""
            If UserGetLabelDsc("Archive", mlabel) = False Then
                mlabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return mlabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim checkResult As TortenixCoreEnums.CheckVisibilityEnum
            checkResult = UserCodeCheckVisibility("Archive")
            Select Case checkResult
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
            ' Assigning to the property name sets the return value. The base GetDisplayName wins
            ' unless it gives "" or Nothing, in which case the description is used.
            DisplayName = Me.GetDisplayName
            If DisplayName = "" Then
                DisplayName = CreditReasonDsc
            End If
        End Get
    End Property

End Class
