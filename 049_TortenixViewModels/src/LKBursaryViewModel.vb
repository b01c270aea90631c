' View model for one bursary lookup entry, exposing the fields of a wrapped LKBursaryModel
' together with per-field labels and visibility flags for screen binding. Each value property
' reads from the model, and falls back to a fixed value when in design mode or when no model has
' been assigned. GetItem loads the model from the server, so the value properties only show real
' data after it succeeds or after a collection assigns LKBursaryModel directly. DisplayName and
' AbbrvDsc build on the base lookups and finally fall back to BursaryDsc.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKBursaryViewModel
    Inherits LKBaseViewModel
    Implements ILKBursaryViewModel

#Region "Classes"
#End Region

#Region "Constructors"
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Backing model for every value property; while it is Nothing, ID, BursaryDsc and Archive
    ''' return their fallback values.
    ''' </summary>
    Public Property LKBursaryModel As LKBursaryModel Implements ILKBursaryViewModel.LKBursaryModel

    ''' <summary>
    ''' ID 
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKBursaryModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKBursaryModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    '''   Display label for current DB column: Bursary 
    ''' </summary>
    Public ReadOnly Property Bursary_Label() As String
        Get
            Dim s As String = ""
            ' When UserGetLabelDsc reports failure, the label comes from the language strings with
            ' "Bursary" as the default text; otherwise s is returned as it stands after that call.
            If UserGetLabelDsc("Bursary", s) = False Then s = Language.GetLanguageString("Bursary", "Bursary")
            Return s
        End Get
    End Property
    Public ReadOnly Property Bursary_Visible As Boolean
        Get
            ' ReadOnly counts as visible here, and any visibility value not matched below falls
            ' through to False.
            Select Case UserCodeCheckVisibility("Bursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''   Bursary description 
    ''' </summary>
    Public ReadOnly Property BursaryDsc As String Implements ILKBursaryViewModel.BursaryDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKBursaryModel Is Nothing Then
                ' Placeholder text keeps bound controls populated in the designer, and also keeps
                ' the value non-empty when no model is loaded.
                Return "(BursaryDsc Value)"
            Else
                Return LKBursaryModel.BursaryDsc
            End If
        End Get

    End Property

    ''' <summary>
    '''   Display label for current DB column: BursaryDsc 
    ''' </summary>
    Public ReadOnly Property BursaryDsc_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("BursaryDsc", s) = False Then s = Language.GetLanguageString("BursaryDsc", "Bursary")
            Return s
        End Get
    End Property
    Public ReadOnly Property BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    ' A read-only field is only shown when it has content: for example, ReadOnly
                    ' with BursaryDsc = "" hides the field, while "Sports" shows it.
                    If BursaryDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  Archive flag 
    ''' </summary>

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKBursaryModel Is Nothing Then
                Return False
            Else
                Return LKBursaryModel.Archive
            End If
        End Get
    End Property

    ''' <summary>
    '''   Display label for current DB column: Archive 
    ''' </summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Archive", s) = False Then s = Language.GetLanguageString("Archive", "Archive")
            Return s
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    '''   On screen language-aware variable for AbbrvDsc 
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Fallback chain: a base abbreviation wins; if it is empty, the abbreviation is
            ' derived from DisplayName, which may itself come from BursaryDsc.
            Dim s As String = GetAbbrv()

            If s = "" Then
                s = CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return s

        End Get
    End Property

    ''' <summary>
    '''   Name of the object, used for display 
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim s As String = GetDisplayName()

            ' With no display name from the base class, the bursary description doubles as the
            ' name.
            If s = "" Then
                s = BursaryDsc
            End If

            Return s

        End Get
    End Property
#End Region

#Region "Methods"
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim proxy As New BursaryProxy
        ' The False argument is passed through to the proxy lookup unchanged.
        Dim rc = Await proxy.BursaryLookupItemAsync(ID, False)
        If rc.Success = False Then
            ' On failure the existing LKBursaryModel is left untouched and the proxy's reply is
            ' converted for the caller.
            Return rc.ToServerReplyContext
        Else
            Me.LKBursaryModel = rc.Model
        End If

        ' On success a fresh reply context is returned rather than rc, after the model has been
        ' replaced.
        Return New ServerReplyContext

    End Function
#End Region

#Region "Overrides"
#End Region

End Class
