' Wraps one resource category lookup record for display binding. It exposes the record's
' identifier, description, single-letter type code and archive flag, each with a label and a
' visibility flag, plus readable text for the type code. Every value property reads the model in
' LKResourceCategoryModel and returns a fixed placeholder when the designer is running or no model
' is set. Labels, visibility and formatted text first ask a user-level override and otherwise fall
' back to built-in defaults. GetItem fetches one record by ID through the resource category proxy
' and swaps in the returned model.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKResourceCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceCategoryViewModel

    ''' <summary>
    ''' Single source of data for this view model. It is set by GetItem or by the owning collection,
    ''' and it may stay Nothing, which is why every value property guards against it.
    ''' </summary>
    Public Property LKResourceCategoryModel As LKResourceCategoryModel Implements ILKResourceCategoryViewModel.LKResourceCategoryModel

#Region "Properties"

    'LKResourceCategoryModelProperty
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Designer rendering and an unloaded model share one fallback, so bindings never
            ' dereference a missing model.
            If Bootstrapper.isDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKResourceCategoryModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Label As String
        Get
            Dim sLabelDsc As String = ""

            ' UserGetLabelDsc fills sLabelDsc and returns True when a user label exists. Only on
            ' False is the localized text used, with the given English fallback.
            If Not UserGetLabelDsc("ResourceCategory", sLabelDsc) Then
                sLabelDsc = EnsembleViewModel.GetTextString("ResourceCategory", "Resource Category")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceCategory_Visible As Boolean
        Get
            ' This field has no value of its own to test, so ConditionalHidden behaves like
            ' Visible here. Any unlisted enum value hides the field.
            Select Case UserCodeCheckVisibility("ResourceCategory")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionalHidden
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'LKResourceCategoryModelProperty
    Public ReadOnly Property ResourceCategoryDsc As String Implements ILKResourceCategoryViewModel.ResourceCategoryDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                Return "(ResourceCategoryDsc Value)"
            Else
                Return LKResourceCategoryModel.ResourceCategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryDsc_Label As String
        Get
            Dim sLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceCategoryDsc", sLabelDsc) Then
                sLabelDsc = EnsembleViewModel.GetTextString("ResourceCategoryDsc", "Resource Category")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionalHidden
                    ' ConditionalHidden hides the field only when it has nothing to show. For
                    ' example, a description of "" gives False, while "Costumes" gives True.
                    If Me.ResourceCategoryDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'LKResourceCategoryModelProperty
    Public ReadOnly Property ResourceCategoryType As String Implements ILKResourceCategoryViewModel.ResourceCategoryType
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                ' The design-time code "C" is a valid type code, so ResourceCategoryType_Formatted
                ' shows "Costumes" in the designer.
                Return "C"
            Else
                Return LKResourceCategoryModel.ResourceCategoryType
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Formatted As String
        Get

            Dim sFormatted As String = ""

            ' A user override wins outright. Otherwise the code maps to fixed English text, for
            ' example "E" becomes "Equipment", and an unknown code such as "X" becomes "".
            If Not UserGetFormattedValue("ResourceCategoryType", sFormatted) Then
                ' Without this guard a Nothing code would reach the Select Case. Returning early
                ' gives "" without running it.
                If ResourceCategoryType Is Nothing Then Return ""
                Select Case ResourceCategoryType
                    Case "C"
                        sFormatted = "Costumes"
                    Case "E"
                        sFormatted = "Equipment"
                    Case "I"
                        sFormatted = "Instruments"
                    Case "S"
                        sFormatted = "Sheet Music"
                    Case Else
                        sFormatted = ""
                End Select
            End If

            Return sFormatted

        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Label As String
        Get
            Dim sLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceCategoryType", sLabelDsc) Then
                sLabelDsc = EnsembleViewModel.GetTextString("ResourceCategoryType", "Resource Category Type")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionalHidden
                    If Me.ResourceCategoryType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'LKResourceCategoryModelProperty
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Outside design mode with a model loaded, the value comes straight from the model, so
            ' filtering in the owning collection sees the stored flag.
            If Bootstrapper.isDesignMode OrElse LKResourceCategoryModel Is Nothing Then
                Return False
            Else
                Return LKResourceCategoryModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim sLabelDsc As String = ""

            If Not UserGetLabelDsc("Archive", sLabelDsc) Then
                sLabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.ConditionalHidden
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back in a chain. If GetAbbrv yields "" and GetDisplayName yields "", the
            ' abbreviation is built from ResourceCategoryDsc, for example from "Sheet Music".
            Dim sVal = GetAbbrv()
            If sVal = "" Then sVal = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return sVal
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A custom display name takes priority. Only an empty result falls back to the
            ' description, which itself becomes a placeholder when no model is loaded.
            Dim sVal = GetDisplayName()

            If sVal = "" Then
                sVal = Me.ResourceCategoryDsc
            End If

            Return sVal
        End Get
    End Property

#End Region

#Region "Methods"

    Public Overloads Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        'Get from server

        Dim DC As New ResourceCategoryProxy
        ' A new proxy is created for each call, and the lookup is awaited before the model is
        ' touched.
        Dim srrc = Await DC.ResourceCategoryLookupItemAsync(ID)

        If Not srrc.Success Then
            ' On failure the current model is left unchanged and the proxy's reply is converted
            ' and returned.
            Return srrc.ToServerReplyContext
        Else
            ' Replacing the model changes what every value property returns from now on.
            Me.LKResourceCategoryModel = srrc.Model
        End If

        ' On success, a freshly constructed reply context is returned instead of the proxy's
        ' reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function

#End Region

End Class
