' Wraps one LKRequestConnectionRemissionEvidenceModel, held in the inherited LKBaseModel slot, as
' a lookup item a view can bind to. Each model field gets a value property plus _Label and
' _Visible companions, and the date also gets a _Formatted string. Labels, formatting and
' visibility come first from the base class's user hooks, then from fixed defaults. Value getters
' return placeholders in design mode or while no model is set, so bindings never read through a
' missing model. EnsureItemLoadedAsync fills the model from the proxy on demand when the item was
' created without one.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy


Public Class LKRequestConnectionRemissionEvidenceViewModel
Inherits LKBaseViewModel
Implements ILKRequestConnectionRemissionEvidenceViewModel




#Region "Accessors"
''' <summary>
''' Typed view of the base model; every value getter below reads through this property, so assigning
''' it is what populates the item.
''' </summary>
Public Property LKRequestConnectionRemissionEvidenceModel As LKRequestConnectionRemissionEvidenceModel Implements ILKRequestConnectionRemissionEvidenceViewModel.LKRequestConnectionRemissionEvidenceModel
Get
' DirectCast passes Nothing through when the base model is unset, and throws InvalidCastException
' if the slot holds a model of another type.
Return DirectCast(LKBaseModel,LKRequestConnectionRemissionEvidenceModel)
End Get
Set(ByVal value As LKRequestConnectionRemissionEvidenceModel)
LKBaseModel = value
' Only this property name is raised; the setter itself sends no notification for the individual
' value properties.
RaisePropertyChanged("LKRequestConnectionRemissionEvidenceModel")
End Set
End Property


Public Overrides ReadOnly Property ID As Guid 
Get
' Design-time and unloaded items all report the same fixed GUID, so ID lookups in the collection
' cannot tell such items apart.
If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
Return LKRequestConnectionRemissionEvidenceModel.ID
End Get
End Property


Public ReadOnly Property RequestConnectionRemissionEvidence_Label As String
Get
Dim result As String = ""
' UserGetLabelDsc fills result and returns True when a label override exists; otherwise the
' localized string keyed by the field name is used, with the English text as its default.
If Not UserGetLabelDsc("RequestConnectionRemissionEvidence", result) Then result = XperiosLanguage.GetLanguageString("RequestConnectionRemissionEvidence", "Request Connection Remission Evidence")
Return result
End Get
End Property

Public ReadOnly Property RequestConnectionRemissionEvidence_Visible As Boolean
Get
' Hide and Show are obeyed directly, Notspecified shows this entry unconditionally, and any other
' enum value falls through to hidden.
Select Case UserCodeCheckVisibility("RequestConnectionRemissionEvidence")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
Return True
End Select
Return False
End Get
End Property


Public ReadOnly Property RequestConnectionID As Guid Implements ILKRequestConnectionRemissionEvidenceViewModel.RequestConnectionID
Get
If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
Return LKRequestConnectionRemissionEvidenceModel.RequestConnectionID
End Get
End Property

Public ReadOnly Property RequestConnectionID_Label As String
Get
Dim result As String = ""
If Not UserGetLabelDsc("RequestConnectionID", result) Then result = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
Return result
End Get
End Property

Public ReadOnly Property RequestConnectionID_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("RequestConnectionID")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
Return True
End Select
Return False
End Get
End Property


Public ReadOnly Property RemissionEvidenceDsc As String Implements ILKRequestConnectionRemissionEvidenceViewModel.RemissionEvidenceDsc
Get
If Bootstrapper.IsDesignMode Then Return "(RemissionEvidenceDsc Value)"
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return "(RemissionEvidenceDsc Value)"
Return LKRequestConnectionRemissionEvidenceModel.RemissionEvidenceDsc
End Get
End Property

Public ReadOnly Property RemissionEvidenceDsc_Label As String
Get
Dim result As String = ""
If Not UserGetLabelDsc("RemissionEvidenceDsc", result) Then result = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc", "Remission Evidence")
Return result
End Get
End Property

Public ReadOnly Property RemissionEvidenceDsc_Visible As Boolean
Get
' Unlike the title and ID, a Notspecified text field is shown only when it has content.
Select Case UserCodeCheckVisibility("RemissionEvidenceDsc")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
' VB's = treats Nothing as equal to "", so a Nothing description also hides the field; with no
' model the non-empty placeholder is compared, so the field stays visible.
If RemissionEvidenceDsc = "" Then Return False
Return True
End Select
Return False
End Get
End Property


Public ReadOnly Property MediaType As String Implements ILKRequestConnectionRemissionEvidenceViewModel.MediaType
Get
If Bootstrapper.IsDesignMode Then Return "(MediaType Value)"
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return "(MediaType Value)"
Return LKRequestConnectionRemissionEvidenceModel.MediaType
End Get
End Property

Public ReadOnly Property MediaType_Label As String
Get
Dim result As String = ""
If Not UserGetLabelDsc("MediaType", result) Then result = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
Return result
End Get
End Property

Public ReadOnly Property MediaType_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("MediaType")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
If MediaType = "" Then Return False
Return True
End Select
Return False
End Get
End Property


Public ReadOnly Property FileExtension As String Implements ILKRequestConnectionRemissionEvidenceViewModel.FileExtension
Get
If Bootstrapper.IsDesignMode Then Return "(FileExtension Value)"
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return "(FileExtension Value)"
Return LKRequestConnectionRemissionEvidenceModel.FileExtension
End Get
End Property

Public ReadOnly Property FileExtension_Label As String
Get
Dim result As String = ""
If Not UserGetLabelDsc("FileExtension", result) Then result = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
Return result
End Get
End Property

Public ReadOnly Property FileExtension_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("FileExtension")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
If FileExtension = "" Then Return False
Return True
End Select
Return False
End Get
End Property


Public ReadOnly Property LinkURL As String Implements ILKRequestConnectionRemissionEvidenceViewModel.LinkURL
Get
If Bootstrapper.IsDesignMode Then Return "(LinkURL Value)"
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return "(LinkURL Value)"
Return LKRequestConnectionRemissionEvidenceModel.LinkURL
End Get
End Property

Public ReadOnly Property LinkURL_Label As String
Get
Dim result As String = ""
If Not UserGetLabelDsc("LinkURL", result) Then result = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
Return result
End Get
End Property

Public ReadOnly Property LinkURL_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("LinkURL")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
If LinkURL = "" Then Return False
Return True
End Select
Return False
End Get
End Property


Public ReadOnly Property DateEvidenceProvided As Date Implements ILKRequestConnectionRemissionEvidenceViewModel.DateEvidenceProvided
Get
' The literal becomes a Date through VB's implicit string conversion, so a fixed placeholder date
' is returned rather than the default Date.
If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
If LKRequestConnectionRemissionEvidenceModel Is Nothing Then Return "01-Jan-2000"
Return LKRequestConnectionRemissionEvidenceModel.DateEvidenceProvided
End Get
End Property

Public ReadOnly Property DateEvidenceProvided_Formatted As String
Get
Dim result As String = ""
' A user formatting override wins; otherwise the value is rendered as two-digit day, abbreviated
' month name and two-digit year in the UI culture, so the month name follows the display language.
If Not UserGetFormattedValue("DateEvidenceProvided", result) Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
Return result
End Get
End Property

Public ReadOnly Property DateEvidenceProvided_Label As String
Get
Dim result As String = ""
If Not UserGetLabelDsc("DateEvidenceProvided", result) Then result = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
Return result
End Get
End Property

Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("DateEvidenceProvided")
Case TortenixCoreEnums.CheckVisibilityEnum.Hide
Return False
Case TortenixCoreEnums.CheckVisibilityEnum.Show
Return True
Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
' Comparing a Date with Nothing tests for the default Date value; the placeholder returned without
' a model is not that default, so a missing model still leaves the field visible.
If DateEvidenceProvided = Nothing Then Return False
Return True
End Select
Return False
End Get
End Property


Public Overrides ReadOnly Property DisplayName As String 
Get
' Built by the base GetDisplayName helper rather than from a field of this model.
Return GetDisplayName()
End Get
End Property


#End Region

#Region "Lookup Context"


Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
' An already loaded item returns a new reply context at once; the ID argument is not checked
' against the loaded model's ID.
If LKRequestConnectionRemissionEvidenceModel IsNot Nothing Then Return New ServerReplyContext()

Dim result = Await New RequestConnectionRemissionEvidenceProxy().RequestConnectionRemissionEvidenceLookupItemAsync(ID)
' On failure the proxy's reply context is passed back and the model stays unset, so value getters
' keep returning placeholders.
If Not result.Success Then Return result.ToServerReplyContext()
' Assigning through the typed property raises its change notification for bound views.
LKRequestConnectionRemissionEvidenceModel = result.Model
Return New ServerReplyContext()
End Function


#End Region

End Class 
