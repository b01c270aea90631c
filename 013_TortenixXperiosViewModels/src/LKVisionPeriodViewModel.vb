' Wraps one vision period lookup model for binding, keeping it in the inherited LKBaseModel
' through the typed LKVisionPeriodModel property. The data properties read straight through to
' that model, but give fixed sample values in design mode or while no model is set. Each field
' also has a _Label and a _Visible companion, and each date has a _Formatted one. These first ask
' the base class's user hooks and only fall back to a language string, a visibility rule or a
' culture format when no user setting answers. EnsureItemLoadedAsync fills the model from
' VisionPeriodProxy when it is still empty, after which the read-through properties return server
' data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionPeriodViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionPeriodViewModel

    ''' <summary>
    ''' Backed by the inherited LKBaseModel, so the base class and this typed property share one
    ''' model object; the getter converts that base value back to LKVisionPeriodModel.
    ''' </summary>
    Public Property LKVisionPeriodModel As LKVisionPeriodModel Implements ILKVisionPeriodViewModel.LKVisionPeriodModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKVisionPeriodModel)
            LKBaseModel = value
            ' Only this property's name is announced here when a new model is bound.
            RaisePropertyChanged("LKVisionPeriodModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or an unbound view model yields a fixed parsed Guid, so the designer and
            ' empty rows never dereference a Nothing model.
            If Bootstrapper.IsDesignMode OrElse Me.LKVisionPeriodModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKVisionPeriodModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim myReturn As String = ""
            ' When UserGetLabelDsc reports True, the user label it left in myReturn wins.
            ' Otherwise XperiosLanguage is asked for the key, together with the English text.
            ' Every _Label property below follows this same order.
            If UserGetLabelDsc("VisionPeriod", myReturn) Then
                Return myReturn
            Else
                Return XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
        End Get
    End Property
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True, so this field shows unless
            ' a user rule hides it; any other enum value falls through to the final False.
            Select Case UserCodeCheckVisibility("VisionPeriod")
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

    Public ReadOnly Property VisionPeriodDsc As String Implements ILKVisionPeriodViewModel.VisionPeriodDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKVisionPeriodModel Is Nothing Then
                ' Design-time text naming the field, so layouts show something readable without
                ' data.
                Return "(VisionPeriodDsc Value)"
            Else
                Return LKVisionPeriodModel.VisionPeriodDsc
            End If
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim myReturn As String = ""
            If UserGetLabelDsc("VisionPeriodDsc", myReturn) Then
                Return myReturn
            Else
                Return XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            End If
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, the description shows only when it has text; in VB a
                    ' Nothing string also compares equal to "", so a missing description hides the
                    ' field too.
                    If Me.VisionPeriodDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FromDate As Date Implements ILKVisionPeriodViewModel.FromDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKVisionPeriodModel Is Nothing Then
                ' The design-time and unbound value is a fixed date parsed by CDate, so the field
                ' is never empty in the designer.
                Return CDate("01-Jan-2000")
            Else
                Return LKVisionPeriodModel.FromDate
            End If
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim myReturn As String = ""
            ' A user format from UserGetFormattedValue takes priority over the built-in pattern.
            If UserGetFormattedValue("FromDate", myReturn) Then
                Return myReturn
            Else
                ' The fallback pattern is a two-digit day, an abbreviated month name in the
                ' current UI culture, and a two-digit year, joined by hyphens.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
            End If
        End Get
    End Property
    Public ReadOnly Property FromDate_Label As String
        Get
            Dim myReturn As String = ""
            If UserGetLabelDsc("FromDate", myReturn) Then
                Return myReturn
            Else
                Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
        End Get
    End Property
    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a Date with Nothing tests for Date.MinValue, so an unset
                    ' date hides the field when no user rule applies; the design-time date is not
                    ' MinValue and still shows.
                    If Me.FromDate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ToDate As Date Implements ILKVisionPeriodViewModel.ToDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKVisionPeriodModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return LKVisionPeriodModel.ToDate
            End If
        End Get
    End Property

    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim myReturn As String = ""
            If UserGetFormattedValue("ToDate", myReturn) Then
                Return myReturn
            Else
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ToDate)
            End If
        End Get
    End Property
    Public ReadOnly Property ToDate_Label As String
        Get
            Dim myReturn As String = ""
            If UserGetLabelDsc("ToDate", myReturn) Then
                Return myReturn
            Else
                Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
        End Get
    End Property
    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as FromDate_Visible: a Date.MinValue end date hides the field
                    ' unless a user rule says Show.
                    If Me.ToDate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Focus As String Implements ILKVisionPeriodViewModel.Focus
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKVisionPeriodModel Is Nothing Then
                Return "(Focus Value)"
            Else
                Return LKVisionPeriodModel.Focus
            End If
        End Get
    End Property
    Public ReadOnly Property Focus_Label As String
        Get
            Dim myReturn As String = ""
            If UserGetLabelDsc("Focus", myReturn) Then
                Return myReturn
            Else
                Return XperiosLanguage.GetLanguageString("Focus", "Focus")
            End If
        End Get
    End Property
    Public ReadOnly Property Focus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Focus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing focus text hides the field when no user rule is set.
                    If Me.Focus = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' LKVisionPeriodViewModelCollection reads this flag to drop rows unless IncludeArchive
            ' is set; design mode and unbound instances count as not archived.
            If Bootstrapper.IsDesignMode OrElse Me.LKVisionPeriodModel Is Nothing Then
                Return False
            Else
                Return LKVisionPeriodModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim myReturn As String = ""
            If UserGetLabelDsc("Archive", myReturn) Then
                Return myReturn
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the text fields, Archive shows by default even when False, because a
                    ' Boolean has no empty state to test.
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base class's GetDisplayName is tried first; an empty result falls back to the
            ' description, and in design mode that is the sample description text.
            Dim myValue = GetDisplayName()
            If myValue = "" Then myValue = Me.VisionPeriodDsc
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Loads lazily. A server call happens only while no model is bound, so calling this repeatedly
    ''' is cheap once the item is loaded. The ID parameter shadows the ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If Me.LKVisionPeriodModel Is Nothing Then
            Dim vp = New VisionPeriodProxy
            Dim sr = Await vp.VisionPeriodLookupItemAsync(ID)
            ' On failure the model stays Nothing and the server's reply is converted and returned,
            ' so the caller sees the error and a later call retries the lookup.
            If sr.Success = False Then
                Return sr.ToServerReplyContext()
            Else
                ' Assigning through the property also raises the change notice for
                ' LKVisionPeriodModel.
                LKVisionPeriodModel = sr.Model
            End If
        End If
        ' Reached when the model was already set, with no server call, and after a successful
        ' load; both cases return a new ServerReplyContext.
        Return New ServerReplyContext()
    End Function

End Class
