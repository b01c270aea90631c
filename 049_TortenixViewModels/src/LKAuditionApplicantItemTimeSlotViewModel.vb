' Wraps one time-slot record of an audition applicant item for display in lookup lists. The model
' is either assigned directly or fetched by GetItem, and the ID and the two link Guid properties
' read through to it. Each field has two companions: a label property that prefers a user-defined
' description and otherwise uses a language string, and a visibility flag derived from the user's
' visibility setting for that field. AbbrvDsc and DisplayName build on base-class helpers. In
' design mode, or before a model is set, the Guid properties return a fixed parsed Guid and do not
' touch the model.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' The lookup collection creates one instance per returned model and sets ParentCollection on each.
''' GetItem is the other way to fill the model.
''' </summary>
Public Class LKAuditionApplicantItemTimeSlotViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionApplicantItemTimeSlotViewModel

#Region "Constructor"

#End Region

#Region "Properties"


    ''' <summary>
    ''' Backing model for every Guid property below. It stays Nothing until it is assigned or until
    ''' GetItem succeeds, and each getter handles the Nothing case.
    ''' </summary>
    Public Property LKAuditionApplicantItemTimeSlotModel As LKAuditionApplicantItemTimeSlotModel Implements ILKAuditionApplicantItemTimeSlotViewModel.LKAuditionApplicantItemTimeSlotModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check comes first so a designer surface never reads the model.
            ' OrElse short-circuits, so the model is dereferenced only when it is set.
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemTimeSlotModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItemTimeSlot_Label As String
        Get
            Dim Dsc As String = ""
            ' UserGetLabelDsc fills Dsc by reference and returns whether a user description
            ' exists. When it returns False, the language string for the key is used, with the
            ' English text as its default. The other two label properties follow the same pattern.
            If Not UserGetLabelDsc("AuditionApplicantItemTimeSlot", Dsc) Then
                Return Language.GetLanguageString("AuditionApplicantItemTimeSlot", "Audition Applicant Item Time Slot")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItemTimeSlot_Visible As Boolean
        Get
            ' ReadOnly still counts as visible, so a read-only field is shown. Only Hidden, or any
            ' value not listed here, hides it. The other two visibility properties use the same
            ' mapping.
            Select Case UserCodeCheckVisibility("AuditionApplicantItemTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid of the linked audition item time slot. It is read from the model under the same
    ''' design-mode and Nothing guard as ID.
    ''' </summary>
    Public ReadOnly Property AuditionItemTimeSlot As Guid Implements ILKAuditionApplicantItemTimeSlotViewModel.AuditionItemTimeSlot
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemTimeSlotModel.AuditionItemTimeSlot
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("AuditionItemTimeSlot", Dsc) Then
                Return Language.GetLanguageString("AuditionItemTimeSlot", "Audition Item Time Slot")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property AuditionItemTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItemTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid of the linked applicant item, guarded the same way as ID.
    ''' </summary>
    Public ReadOnly Property AuditionApplicantItem As Guid Implements ILKAuditionApplicantItemTimeSlotViewModel.AuditionApplicantItem
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantItemTimeSlotModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAuditionApplicantItemTimeSlotModel.AuditionApplicantItem
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_Label As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("AuditionApplicantItem", Dsc) Then
                Return Language.GetLanguageString("AuditionApplicantItem", "Audition Applicant Item")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property AuditionApplicantItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicantItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim abbrv = GetAbbrv()
            ' GetAbbrv takes priority. Only when it yields an empty string is an abbreviation
            ' computed from DisplayName, so an item with no stored abbreviation still gets one.
            If abbrv = "" Then
                abbrv = CoreFunctions.GetAbbreviation(DisplayName())
            End If
            Return abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim DN = GetDisplayName()
            Return DN
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Fetches one record through a new proxy, passing False as the second lookup argument. On
    ''' failure, the proxy reply is converted and returned and the current model stays unchanged. On
    ''' success, the model is replaced and a new ServerReplyContext is returned, so callers should
    ''' check the reply rather than the model.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New AuditionApplicantItemTimeSlotProxy
        Dim mr = Await proxy.AuditionApplicantItemTimeSlotLookupItemAsync(ID, False)
        If mr.Success = False Then
            Return mr.ToServerReplyContext()
        End If
        LKAuditionApplicantItemTimeSlotModel = mr.Model
        Return New ServerReplyContext
    End Function
#End Region

End Class
