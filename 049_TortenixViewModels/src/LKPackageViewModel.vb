' Wraps a looked-up package model so a view can bind to its description, debtor, pupil, academic
' year and invoice transaction, along with a caption and a visibility flag for each of them.
' GetItem fills LKPackageModel through the package proxy, and every value getter reads from that
' model, so values reflect the lookup only after it succeeds. Each caption first asks
' UserGetLabelDsc for an override and falls back to EnsembleViewModel.GetTextString. Each
' visibility flag maps the result of UserCodeCheckVisibility for the field's key to a Boolean.
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.Models.Interfaces
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy


Public Class LKPackageViewModel

    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKPackageViewModel

#Region "Properties"

    ''' <summary>
    ''' Every value getter reads through this model, and when it is Nothing or design mode is on,
    ''' they return fixed values instead of dereferencing it.
    ''' </summary>
    <Tortenix.Core.Tracking.DoNotReport()>
    Public Property LKPackageModel As LKPackageModel Implements ILKPackageViewModel.LKPackageModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode test comes first, so a designer gets the parsed Guid even when a
            ' model has been assigned.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPackageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPackageModel.ID
        End Get
    End Property

    Public ReadOnly Property Package_Label As String
        Get
            Dim __label As String = ""
            ' UserGetLabelDsc can fill __label through its second argument, and its result decides
            ' whether that text is kept; when it reports False, the text comes from GetTextString,
            ' with the field key and a readable caption as arguments.
            If Not UserGetLabelDsc("Package", __label) Then
                __label = EnsembleViewModel.GetTextString("Package", "Package")
            End If
            Return __label
        End Get
    End Property

    Public ReadOnly Property Package_Visible As Boolean
        Get
            ' ForceShow and Default both show the package caption, ForceHide hides it, and any
            ' other enum value drops to the final Return False.
            Select Case UserCodeCheckVisibility("Package")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PackageDsc As String Implements ILKPackageViewModel.PackageDsc
        Get
            ' In design mode this returns a sample string, so the Default branch of
            ' PackageDsc_Visible sees a non-empty value and shows the field.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPackageModel Is Nothing Then Return "(PackageDsc Value)"
            Return LKPackageModel.PackageDsc
        End Get
    End Property

    Public ReadOnly Property PackageDsc_Label As String
        Get
            Dim __label As String = ""
            If Not UserGetLabelDsc("PackageDsc", __label) Then
                __label = EnsembleViewModel.GetTextString("PackageDsc", "Package")
            End If
            Return __label
        End Get
    End Property

    Public ReadOnly Property PackageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PackageDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' VB string equality treats Nothing as equal to "", so a model whose
                    ' description is Nothing is hidden here as well as one with an empty
                    ' description.
                    If PackageDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor As Guid Implements ILKPackageViewModel.Debtor
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPackageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPackageModel.Debtor
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim __label As String = ""
            If Not UserGetLabelDsc("Debtor", __label) Then
                __label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return __label
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Debtor has no emptiness check under Default, so a Guid debtor field stays visible
            ' whatever its value.
            Select Case UserCodeCheckVisibility("Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID As Guid Implements ILKPackageViewModel.PupilID
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPackageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPackageModel.PupilID
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim __label As String = ""
            If Not UserGetLabelDsc("PupilID", __label) Then
                __label = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return __label
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            ' The same three-way mapping as Debtor_Visible applies, keyed on "PupilID", so only
            ' ForceHide or an unrecognised value hides it.
            Select Case UserCodeCheckVisibility("PupilID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid Implements ILKPackageViewModel.AcademicYear
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPackageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKPackageModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim __label As String = ""
            If Not UserGetLabelDsc("AcademicYear", __label) Then
                __label = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return __label
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Default always shows the academic year, because a non-nullable Guid has no empty
            ' state that this getter checks.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKPackageViewModel.InvoiceTransID
        Get
            ' In design mode or without a model, this returns a parsed Guid that converts to a
            ' Guid? with HasValue True, so InvoiceTransID_Visible shows the field under Default in
            ' those cases.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPackageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The nullable value is passed through as is: a model with no invoice transaction
            ' yields Nothing rather than a Guid.
            If LKPackageModel.InvoiceTransID.HasValue Then
                Return LKPackageModel.InvoiceTransID
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim __label As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", __label) Then
                __label = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return __label
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default, a package with no invoice transaction hides this field, while
                    ' ForceShow still shows it when InvoiceTransID is Nothing.
                    If Not InvoiceTransID.HasValue Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The abbreviation falls back in a chain: GetAbbrv, then DisplayName, which itself
            ' falls back to PackageDsc; for example, with no override abbreviation or display name
            ' and a description of "Term Fees", GetAbbreviation receives "Term Fees".
            Dim _abbrvDsc As String = GetAbbrv()
            If (_abbrvDsc = "") Then
                _abbrvDsc = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return _abbrvDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty value from GetDisplayName takes priority, and the package description is
            ' used only when that value equals "".
            Dim _displayName As String = GetDisplayName()
            If (_displayName = "") Then
                _displayName = PackageDsc
            End If
            Return _displayName
        End Get
    End Property

    ''' <summary>
    ''' The lookup result decides what this returns: on failure, the reply is converted and
    ''' returned, and LKPackageModel keeps its earlier value; on success, the model is replaced and
    ''' a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' A new proxy is created for each call, so no proxy state carries over between lookups.
        Dim _package As PackageProxy = New PackageProxy()
        Dim __result As ServerLKModelReplyContext(Of LKPackageModel) = Await _package.PackageLookupItemAsync(ID, False)
        ' Success must be checked before __result.Model is read, because a failed reply leaves the
        ' current model in place for the bound getters.
        If Not (__result.Success) Then
            Return __result.ToServerReplyContext()
        End If
        ' Assigning the model here is the only step in this class that changes what the value
        ' getters return.
        Me.LKPackageModel = __result.Model
        Return New Tortenix.Xperios.Core.ServerReplyContext()
    End Function

End Class
