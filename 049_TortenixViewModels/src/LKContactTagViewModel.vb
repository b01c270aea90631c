' Wraps one contact tag lookup record for display, exposing each field of LKContactTagModel
' together with a localisable label and a visibility flag. Value getters return placeholder text
' or zero in design mode or before a model is set. The _Visible getters combine
' UserCodeCheckVisibility with those values, and the _Label getters prefer UserGetLabelDsc over
' EnsembleViewModel.GetTextString. DisplayName and AbbrvDsc chain their fallbacks down to
' ContactTagDsc. GetItem fills the model from ContactTagProxy, while
' LKContactTagViewModelCollection assigns it directly when building its list.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

Public Class LKContactTagViewModel
    Inherits LKBaseViewModel
    Implements ILKContactTagViewModel

    ''' <summary>
    ''' Backing record for every value getter below; it stays Nothing until GetItem succeeds or the
    ''' owning collection assigns it, so each getter checks for Nothing first.
    ''' </summary>
    Public Property LKContactTagModel As LKContactTagModel Implements ILKContactTagViewModel.LKContactTagModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the model, so a designer surface gets the fixed Guid
            ' without touching data; the same fixed Guid is returned when no model is loaded, so
            ' callers cannot tell those two cases apart by ID.
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKContactTagModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return LKContactTagModel.ID
        End Get
    End Property
    Public ReadOnly Property ContactTagID_Label() As String
        Get
            Dim Lbl As String = ""
            ' UserGetLabelDsc gets first say; only when it returns False is the text looked up by
            ' key with the English default as fallback. Every _Label property follows this
            ' pattern.
            If UserGetLabelDsc("ContactTagID", Lbl) = False Then
                Lbl = EnsembleViewModel.GetTextString("ContactTagID", "Contact Tag ID")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property ContactTagID_Visible() As Boolean
        Get
            ' Any CheckVisibilityEnum value outside the three listed falls through to False. For
            ' this field VisibleIfData returns True with no data test, so it behaves like Visible;
            ' ContactTagType and Archive do the same.
            Select Case UserCodeCheckVisibility("ContactTagID")
                Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactTagDsc As String Implements ILKContactTagViewModel.ContactTagDsc
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ContactTagDsc Value)"
            End If
            ' Returning placeholder text rather than Nothing means ContactTagDsc_Visible,
            ' DisplayName and the collection's prefix filter all see a non-empty string when no
            ' model is set.
            If LKContactTagModel Is Nothing Then
                Return "(ContactTagDsc Value)"
            End If
            Return LKContactTagModel.ContactTagDsc
        End Get
    End Property
    Public ReadOnly Property ContactTagDsc_Label() As String
        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ContactTagDsc", Lbl) = False Then
                Lbl = EnsembleViewModel.GetTextString("ContactTagDsc", "Contact Tag")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property ContactTagDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTagDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    ' In Visual Basic a Nothing string compares equal to "", so a model with a
                    ' null description is hidden under VisibleIfData just like one with an empty
                    ' description.
                    If ContactTagDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactTag As String Implements ILKContactTagViewModel.ContactTag
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ContactTag Value)"
            End If
            If LKContactTagModel Is Nothing Then
                Return "(ContactTag Value)"
            End If
            Return LKContactTagModel.ContactTag
        End Get
    End Property
    Public ReadOnly Property ContactTag_Label() As String
        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ContactTag", Lbl) = False Then
                Lbl = EnsembleViewModel.GetTextString("ContactTag", "Contact Tag")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property ContactTag_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTag")
                Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ContactTag = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactTagColour As String Implements ILKContactTagViewModel.ContactTagColour
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(ContactTagColour Value)"
            End If
            If LKContactTagModel Is Nothing Then
                Return "(ContactTagColour Value)"
            End If
            Return LKContactTagModel.ContactTagColour
        End Get
    End Property
    Public ReadOnly Property ContactTagColour_Label() As String
        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ContactTagColour", Lbl) = False Then
                Lbl = EnsembleViewModel.GetTextString("ContactTagColour", "Contact Tag Colour")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property ContactTagColour_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTagColour")
                Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    If ContactTagColour = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactTagType As Byte Implements ILKContactTagViewModel.ContactTagType
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Zero is returned both in design mode and without a model, and
                ' ContactTagType_Formatted renders it as the case-0 text rather than as blank.
                Return 0
            End If
            If LKContactTagModel Is Nothing Then
                Return 0
            End If
            Return LKContactTagModel.ContactTagType
        End Get
    End Property
    Public ReadOnly Property ContactTagType_Formatted() As String
        Get
            Dim Formatted As String = ""
            ' A user-supplied formatting wins; otherwise the byte is mapped by the fixed table
            ' below, e.g. ContactTagType 1 yields "Individual" and any value above 8, such as 9,
            ' yields an empty string.
            If UserGetFormattedValue("ContactTagType", Formatted) = False Then
                Select Case ContactTagType
                    Case 0
                        Formatted = "Organisation"
                    Case 1
                        Formatted = "Individual"
                    Case 2
                        Formatted = "Association"
                    Case 3
                        Formatted = "Pupil in Tuition"
                    Case 4
                        Formatted = "Group Member"
                    Case 5
                        Formatted = "Event Delegate"
                    Case 6
                        Formatted = "Audion Applicant"
                    Case 7
                        Formatted = "Exam Session Applicant"
                    Case 8
                        Formatted = "Study Member"
                    Case Else
                        Formatted = ""
                End Select
            End If
            Return Formatted
        End Get
    End Property
    Public ReadOnly Property ContactTagType_Label() As String
        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("ContactTagType", Lbl) = False Then
                Lbl = EnsembleViewModel.GetTextString("ContactTagType", "Contact Tag Type")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property ContactTagType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTagType")
                Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then
                Return False
            End If
            If LKContactTagModel Is Nothing Then
                Return False
            End If
            Return LKContactTagModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Lbl As String = ""
            If UserGetLabelDsc("Archive", Lbl) = False Then
                Lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.isHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is tried first; if it is empty the abbreviation is derived from
            ' DisplayName, which may itself fall back to ContactTagDsc, so a tag with neither
            ' configured value is abbreviated from its description.
            Dim abbrv As String = GetAbbrv()
            If abbrv = "" Then
                abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return abbrv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim dispName As String = GetDisplayName()
            ' An empty result from GetDisplayName falls back to the description, which is the
            ' placeholder text when no model is loaded.
            If dispName = "" Then
                dispName = ContactTagDsc
            End If
            Return dispName
        End Get
    End Property

    ''' <summary>
    ''' Loads a single tag by ID through ContactTagProxy; the False argument is passed straight
    ''' through to ContactTagLookupItemAsync.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim proxy As New ContactTagProxy
        Dim clrModel As ServerLKModelReplyContext(Of LKContactTagModel) = Await proxy.ContactTagLookupItemAsync(ID, False)
        ' On failure the proxy reply is converted and returned and LKContactTagModel keeps
        ' whatever value it had, so a failed reload leaves the earlier data in place.
        If clrModel.Success = False Then
            Return clrModel.ToServerReplyContext
        End If

        ' The model is replaced only after a successful reply; a new ServerReplyContext is then
        ' returned in place of the proxy reply.
        LKContactTagModel = clrModel.[Model]

        Return New ServerReplyContext
    End Function

End Class
