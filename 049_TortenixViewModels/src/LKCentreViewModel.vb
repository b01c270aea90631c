' Wraps one centre lookup record for display: each field comes in three parts, the value, its
' label text and its visibility flag. Every value getter reads the LKCentreModel property, which
' GetItem fills by awaiting a lookup through CentreProxy. Until a model is loaded, and in design
' mode, value getters return placeholder text, a fixed Guid or False instead of touching the
' model. Labels take a user override from UserGetLabelDsc first and otherwise go to
' EnsembleViewModel.GetTextString. Visibility maps the result of UserCodeCheckVisibility for the
' field's key; under CheckValue, a field with a value check is hidden when its current value is
' empty.
Option Strict On
Option Explicit On
Option Infer Off
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy

''' <summary>
''' Read-only view over a single centre record; the only way to change what it shows is to replace
''' LKCentreModel, either directly or through GetItem.
''' </summary>
Public Class LKCentreViewModel
    Inherits LKBaseViewModel
    Implements ILKCentreViewModel

#Region "Bindings"

#Region "Form Fields"

#Region "[Normal Fields]"


#End Region

#Region "[LK Fields]"
    ''' <summary>
    ''' Shared source for every value getter below; it stays Nothing until GetItem succeeds or a
    ''' caller assigns it. Being an auto-property, assigning it does not itself raise any change
    ''' notification.
    ''' </summary>
    Public Property LKCentreModel As LKCentreModel Implements ILKCentreViewModel.LKCentreModel


#End Region


#Region "[ForeignKey Fields]"

#End Region

#Region "[Special Fields]"

#End Region

#End Region

#Region "Form Lists"


#End Region

#End Region

#Region "[Properties]"
    ''' <summary>
    ''' Falls back to a fixed placeholder Guid rather than Nothing, because the overridden base
    ''' signature is a non-nullable Guid.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKCentreModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Label pattern used by every *_Label property: a user override wins, otherwise
    ''' EnsembleViewModel.GetTextString is given the field key and a readable text such as "Centre
    ''' ID".
    ''' </summary>
    Public ReadOnly Property CentreID_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            ' When this returns True, t has been filled with the override text and that text is
            ' returned unchanged, even if it is empty.
            If Me.UserGetLabelDsc("CentreID", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("CentreID", "Centre ID")
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern: Hide gives False and Show gives True. CentreID has no value check, so
    ''' CheckValue also gives True.
    ''' </summary>
    Public ReadOnly Property CentreID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
            End Select
            ' Any result from UserCodeCheckVisibility that matches none of the three cases hides
            ' the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName() As String Implements ILKCentreViewModel.ContactName
        Get
            ' The placeholder text in design mode gives the designer something visible to bind to;
            ' the same guard also covers a view model whose model has not been loaded yet.
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(ContactName Value)"
            End If
            Return LKCentreModel.ContactName
        End Get
    End Property

    Public ReadOnly Property ContactName_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("ContactName", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' VB's = treats Nothing and "" as equal for strings, so a ContactName of
                    ' Nothing hides the field here just as an empty one does.
                    If Me.ContactName = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' With no model, or in design mode, this returns the placeholder Guid, which has a value, not
    ''' Nothing. Otherwise it passes on the model's nullable Area.
    ''' </summary>
    Public ReadOnly Property Area() As System.Nullable(Of System.Guid) Implements ILKCentreViewModel.Area
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The HasValue test only chooses between returning the model's value and returning
            ' Nothing; when Area is empty both branches give the same result.
            If LKCentreModel.Area.HasValue Then
                Return LKCentreModel.Area
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Area_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("Area", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("Area", "Area")
        End Get
    End Property

    Public ReadOnly Property Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' CheckValue hides the field only when Area has no value. Example: with
                    ' LKCentreModel Nothing, Area returns the placeholder Guid, HasValue is True,
                    ' and the field shows; with a loaded model whose Area is Nothing, it is
                    ' hidden.
                    If Not Me.Area.HasValue Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Area: the placeholder Guid when nothing is loaded, otherwise the model's
    ''' nullable Manager.
    ''' </summary>
    Public ReadOnly Property Manager() As System.Nullable(Of System.Guid) Implements ILKCentreViewModel.Manager
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKCentreModel.Manager.HasValue Then
                Return LKCentreModel.Manager
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Manager_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("Manager", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("Manager", "Manager")
        End Get
    End Property

    Public ReadOnly Property Manager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Example: a loaded centre with no Manager under CheckValue gives HasValue
                    ' False, so the field is hidden; under Show it stays visible with an empty
                    ' value.
                    If Not Me.Manager.HasValue Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FinancialCode() As String Implements ILKCentreViewModel.FinancialCode
        Get
            ' Both conditions short-circuit through OrElse, so LKCentreModel.FinancialCode is
            ' never read while the model is Nothing.
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(FinancialCode Value)"
            End If
            Return LKCentreModel.FinancialCode
        End Get
    End Property

    Public ReadOnly Property FinancialCode_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("FinancialCode", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("FinancialCode", "Financial Code")
        End Get
    End Property

    Public ReadOnly Property FinancialCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinancialCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Empty-or-Nothing test as for ContactName; the placeholder text returned
                    ' before load counts as non-empty, so the field shows.
                    If Me.FinancialCode = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Email() As String Implements ILKCentreViewModel.Email
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(Email Value)"
            End If
            Return LKCentreModel.Email
        End Get
    End Property

    Public ReadOnly Property Email_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("Email", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Under CheckValue, Email and WorkEmail are tested independently, so a centre
                    ' with only one of them set shows just that one.
                    If Me.Email = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property WorkEmail() As String Implements ILKCentreViewModel.WorkEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(WorkEmail Value)"
            End If
            Return LKCentreModel.WorkEmail
        End Get
    End Property

    Public ReadOnly Property WorkEmail_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("WorkEmail", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
        End Get
    End Property

    Public ReadOnly Property WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Same empty-or-Nothing test, applied to the WorkEmail value returned above.
                    If Me.WorkEmail = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Mobile1() As String Implements ILKCentreViewModel.Mobile1
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(Mobile1 Value)"
            End If
            Return LKCentreModel.Mobile1
        End Get
    End Property

    Public ReadOnly Property Mobile1_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("Mobile1", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Only Mobile1 exists for phone numbers; it follows the same CheckValue rule
                    ' as the other text fields.
                    If Me.Mobile1 = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AddressLine1() As String Implements ILKCentreViewModel.AddressLine1
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(AddressLine1 Value)"
            End If
            Return LKCentreModel.AddressLine1
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("AddressLine1", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Each address line is checked on its own, so an empty AddressLine1 can be
                    ' hidden while AddressLine2 still shows.
                    If Me.AddressLine1 = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AddressLine2() As String Implements ILKCentreViewModel.AddressLine2
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(AddressLine2 Value)"
            End If
            Return LKCentreModel.AddressLine2
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("AddressLine2", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Same test for the second address line.
                    If Me.AddressLine2 = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Town() As String Implements ILKCentreViewModel.Town
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(Town Value)"
            End If
            Return LKCentreModel.Town
        End Get
    End Property

    Public ReadOnly Property Town_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("Town", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Town, County and PostCode each repeat the string pattern: a placeholder
                    ' before load, then hidden under CheckValue when empty.
                    If Me.Town = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property County() As String Implements ILKCentreViewModel.County
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(County Value)"
            End If
            Return LKCentreModel.County
        End Get
    End Property

    Public ReadOnly Property County_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("County", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("County", "County")
        End Get
    End Property

    Public ReadOnly Property County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Empty-or-Nothing test for County.
                    If Me.County = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PostCode() As String Implements ILKCentreViewModel.PostCode
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return "(PostCode Value)"
            End If
            Return LKCentreModel.PostCode
        End Get
    End Property

    Public ReadOnly Property PostCode_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("PostCode", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Empty-or-Nothing test for PostCode.
                    If Me.PostCode = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag; with no model loaded it reports False, so an unloaded
    ''' centre never appears archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKCentreModel Is Nothing Then
                Return False
            End If
            Return LKCentreModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            'Get user override
            Dim t As String = ""
            If Me.UserGetLabelDsc("Archive", t) Then
                Return t
            End If
            Return EnsembleViewModel.GetTextString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A Boolean has no empty state to test, so CheckValue shows the Archive field just
                ' as Show does.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Result chain: GetAbbrv first; if that gives "", the abbreviation is built from DisplayName,
    ''' which itself may come from ContactName. Example: with GetAbbrv and GetDisplayName both
    ''' returning "" and ContactName "Main Desk", the result is CoreFunctions.GetAbbreviation("Main
    ''' Desk").
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim s As String = GetAbbrv()
            If s = "" Then
                s = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName takes priority; ContactName is the fallback, so before load this yields the
    ''' placeholder "(ContactName Value)" in the same way ContactName does.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim s As String = Me.GetDisplayName()
            If s = "" Then
                ' Through VB's string comparison, a GetDisplayName result of Nothing also counts
                ' as "" and falls back to ContactName.
                s = ContactName
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Loads one centre by Guid through a new CentreProxy. The ID parameter shadows the ID property
    ''' inside this method, so the lookup uses the argument, not the current model's ID.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim ds As New CentreProxy()
        Dim sr As ServerLKModelReplyContext(Of LKCentreModel) = Await ds.CentreLookupItemAsync(ID, False)
        ' On failure the proxy's reply is converted and returned, and LKCentreModel keeps whatever
        ' it held before, so a failed reload leaves the previous centre in place.
        If Not sr.Success Then
            Return sr.ToServerReplyContext()
        Else
            ' Swapping the model changes every value, label-independent visibility and display
            ' result at once, since all of them read LKCentreModel on each get.
            Me.LKCentreModel = sr.Model
        End If
        ' This fresh reply is returned only on the success path; callers can tell the two outcomes
        ' apart only by what each reply object carries.
        Return New ServerReplyContext()
    End Function

#End Region

#Region "Methods"

#Region "ForeignKeys"
#End Region

#End Region

End Class
