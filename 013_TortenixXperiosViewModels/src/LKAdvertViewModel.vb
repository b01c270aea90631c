' Wraps a lookup advert model for binding, exposing each of its fields as a raw value, a localized
' caption, a visibility flag and, for coded fields, display text. Every value getter reads the
' model held in the inherited LKBaseModel slot and returns fixed placeholder values in design mode
' or while no model is loaded. Caption, visibility and formatting getters first ask the inherited
' user hooks, keyed by field name, and use the built-in rules only when a hook gives no answer.
' EnsureItemLoadedAsync fills the model through the advert proxy on first use, and from then on
' that same model serves all getters.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Holds no state of its own; every field value comes from the base class's LKBaseModel, so
''' anything that swaps that model changes what all these getters return.
''' </summary>
Public Class LKAdvertViewModel
    Inherits LKBaseViewModel
    Implements ILKAdvertViewModel

#Region "Properties, Custom"

    ''' <summary>
    ''' Typed view of the inherited model slot, shared with the base class; ILKAdvertViewModel
    ''' consumers read it and EnsureItemLoadedAsync writes it.
    ''' </summary>
    Public Property LKAdvertModel As LKAdvertModel Implements ILKAdvertViewModel.LKAdvertModel
        Get
            ' CType fails with an InvalidCastException if the base slot holds a model of another
            ' type, and yields Nothing when the slot is empty.
            Return CType(LKBaseModel, LKAdvertModel)
        End Get
        Set(ByVal value As LKAdvertModel)
            LKBaseModel = value
            ' Only this one name is announced; getters such as AdvertDsc or DisplayName that read
            ' through this property get no change notice from this setter, so a view bound to them
            ' does not refresh from this line alone.
            RaisePropertyChanged("LKAdvertModel")
        End Set
    End Property

#End Region

#Region "Properties, LKAdvertModel (Inherits from LKBaseModel)"
#Region "Properties, LKBaseModel"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so designers see a fixed ID even when a model happens
            ' to be set.
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAdvertModel.ID
            End If
        End Get
    End Property

#End Region

    Public ReadOnly Property AdvertID_Label As String
        Get
            Dim strValue As String = ""
            ' The user hook is tried first; if it reports False, the caption comes from the
            ' language table under the same key with the English text as default, so "AdvertID"
            ' shows as "Advert ID" when no source overrides it. If it reports True, whatever
            ' strValue holds after the call is returned.
            If Not UserGetLabelDsc("AdvertID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AdvertID", "Advert ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdvertID_Visible As Boolean
        Get
            ' Every _Visible property here follows the same three-way rule: Hide gives False, Show
            ' gives True, and Notspecified lets the field decide; for the ID it always shows.
            Select Case UserCodeCheckVisibility("AdvertID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value outside the three handled ones hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdvertDsc As String Implements ILKAdvertViewModel.AdvertDsc
        Get
            ' The same placeholders are returned at runtime while no model is loaded, for example
            ' before EnsureItemLoadedAsync succeeds; once a model is set, its text is passed on
            ' unchanged, including Nothing.
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                Return "(AdvertDsc Value)"
            Else
                Return LKAdvertModel.AdvertDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AdvertDsc_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdvertDsc", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AdvertDsc", "Advert")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdvertDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, the description is shown only when it has text; in VB a
                    ' Nothing string compares equal to "", so a missing description also hides the
                    ' field.
                    If AdvertDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdvertTitle As String Implements ILKAdvertViewModel.AdvertTitle
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                Return "(AdvertTitle Value)"
            Else
                Return LKAdvertModel.AdvertTitle
            End If
        End Get
    End Property

    Public ReadOnly Property AdvertTitle_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdvertTitle", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AdvertTitle", "Advert Title")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdvertTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AdvertTitle = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdvertType As Integer Implements ILKAdvertViewModel.AdvertType
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                ' Placeholder 1 makes the designer render the type as "Image" through
                ' AdvertType_Formatted.
                Return 1
            Else
                Return LKAdvertModel.AdvertType
            End If
        End Get
    End Property

    Public ReadOnly Property AdvertType_Formatted As String
        Get
            Dim strValue As String = ""
            ' A True reply from the user formatting hook skips the built-in mapping and returns
            ' strValue as the call left it.
            If Not UserGetFormattedValue("AdvertType", strValue) Then
                ' Built-in codes are 1 "Image", 2 "Text" and 3 "Image and Text"; for example
                ' AdvertType 2 returns "Text" straight from here without reaching the final
                ' Return.
                Select Case AdvertType
                    Case 1
                        Return "Image"
                    Case 2
                        Return "Text"
                    Case 3
                        Return "Image and Text"
                    ' Unknown codes, including 0, yield an empty string rather than the number.
                    Case Else
                        Return ""
                End Select
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdvertType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdvertType", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AdvertType", "Advert Type")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdvertType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as no type set and hides the field when no user rule applies;
                    ' codes 1 to 3 and any other non-zero value show it.
                    If AdvertType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-option flags for AdvertType take no account of the current AdvertType value; without
    ''' a user rule, each option always shows.
    ''' </summary>
    Public ReadOnly Property AdvertType_Image_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType_Image")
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

    Public ReadOnly Property AdvertType_Text_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType_Text")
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

    Public ReadOnly Property AdvertType_ImageAndText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType_ImageAndText")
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

    Public ReadOnly Property AdvertDetail As String Implements ILKAdvertViewModel.AdvertDetail
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                Return "(AdvertDetail Value)"
            Else
                Return LKAdvertModel.AdvertDetail
            End If
        End Get
    End Property

    Public ReadOnly Property AdvertDetail_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdvertDetail", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AdvertDetail", "Advert Detail")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdvertDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An advert with no detail text hides this field unless a user rule says Show.
                    If AdvertDetail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory As Integer Implements ILKAdvertViewModel.ContactCategory
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                ' Design-mode placeholder 1 formats as "User" in ContactCategory_Formatted.
                Return 1
            Else
                Return LKAdvertModel.ContactCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("ContactCategory", strValue) Then
                ' ContactCategory is read as bit flags, tested in a fixed order: User (1), Teacher
                ' (32), Debtor or Booker (mask 66, i.e. bit 2 or bit 64) and School (8). The
                ' matching names are joined with " And ". For example, 41 = 32 + 8 + 1 gives "User
                ' And Teacher And School", and 64 alone gives "Debtor or Booker".
                If (ContactCategory And 1) <> 0 Then
                    If strValue <> "" Then strValue &= " And "
                    strValue &= "User"
                End If
                If (ContactCategory And 32) <> 0 Then
                    If strValue <> "" Then strValue &= " And "
                    strValue &= "Teacher"
                End If
                ' Because 66 covers two bits, a value with both 2 and 64 set still adds "Debtor or
                ' Booker" only once.
                If (ContactCategory And 66) <> 0 Then
                    If strValue <> "" Then strValue &= " And "
                    strValue &= "Debtor or Booker"
                End If
                If (ContactCategory And 8) <> 0 Then
                    If strValue <> "" Then strValue &= " And "
                    strValue &= "School"
                End If
            End If
            ' A value of 0, or one with only bits outside 1, 2, 8, 32 and 64 (such as 4 or 16),
            ' returns an empty string.
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactCategory", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only zero hides the field under Notspecified; a non-zero value with no
                    ' recognised bits, such as 4, stays visible even though its formatted text is
                    ' empty.
                    If ContactCategory = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the AdvertType option flags, these four category flags ignore which bits are set in
    ''' ContactCategory.
    ''' </summary>
    Public ReadOnly Property ContactCategory_User_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_User")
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

    Public ReadOnly Property ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Teacher")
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

    Public ReadOnly Property ContactCategory_DebtorBooker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_DebtorBooker")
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

    Public ReadOnly Property ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_School")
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

    Public ReadOnly Property ExpiresDate As Date? Implements ILKAdvertViewModel.ExpiresDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                ' CDate parses this text with the current culture's date rules, so the placeholder
                ' is a fixed date rather than Nothing and the expiry field stays visible in the
                ' designer.
                Return CDate("01-Jan-2000")
            Else
                ' A model with no expiry date falls through to Return Nothing, giving an empty
                ' nullable Date.
                If LKAdvertModel IsNot Nothing AndAlso LKAdvertModel.ExpiresDate IsNot Nothing Then
                    Return LKAdvertModel.ExpiresDate
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ExpiresDate_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("ExpiresDate", strValue) Then
                If Not ExpiresDate Is Nothing Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the month abbreviation of the
                    ' current UI culture (not the formatting culture) and a two-digit year, joined
                    ' by hyphens; with no date, the result stays "".
                    strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExpiresDate)
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ExpiresDate_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ExpiresDate", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ExpiresDate", "Expires Date")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ExpiresDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExpiresDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, a missing expiry date hides the field.
                    If ExpiresDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Link As String Implements ILKAdvertViewModel.Link
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                Return "(Link Value)"
            Else
                Return LKAdvertModel.Link
            End If
        End Get
    End Property

    Public ReadOnly Property Link_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Link", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Link", "Link")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Link_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Link")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same emptiness rule as the text fields: a Nothing or empty link hides it
                    ' under Notspecified.
                    If Link = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base flag so the base class sees the advert model's own archive state; design
    ''' mode and an empty model both report not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKAdvertModel Is Nothing Then
                Return False
            Else
                Return LKAdvertModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Archive", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strValue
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
                    ' Unlike most value fields, the archive flag shows under Notspecified whether
                    ' or not the advert is archived.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Properties, Display"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strValue As String = ""
            ' The base class's GetDisplayName is tried first, and only an empty result falls back
            ' to the advert description. In design mode the name becomes "(AdvertDsc Value)"
            ' unless the base supplies one.
            strValue = GetDisplayName()
            If strValue = "" Then
                strValue = AdvertDsc
            End If
            Return strValue
        End Get
    End Property

#End Region

#Region "Public, EnsureItemLoadedAsync"

    ''' <summary>
    ''' Loads the advert only when no model is present, so a second call with a different ID leaves
    ''' the current model in place.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If LKAdvertModel Is Nothing Then
            ' A new proxy is created for each call, and the lookup is keyed only by ID.
            Dim srcLKModelReply As ServerLKModelReplyContext(Of LKAdvertModel) = Await New AdvertProxy().AdvertLookupItemAsync(ID)
            If Not srcLKModelReply.Success Then
                ' On failure the proxy's reply is converted and returned as is, and the model
                ' stays Nothing, so a later call will try again.
                Return srcLKModelReply.ToServerReplyContext
            End If
            ' Assigning through the property stores the model in the base slot and raises the
            ' LKAdvertModel change notice.
            LKAdvertModel = srcLKModelReply.Model
        End If

        ' Both the already-loaded path and a successful fetch end here with a freshly constructed
        ' reply context.
        Return New ServerReplyContext

    End Function

#End Region

End Class
