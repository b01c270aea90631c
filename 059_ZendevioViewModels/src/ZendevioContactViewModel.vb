' Binds one contact record to a form. Each column of the wrapped ZendevioContactModel gets a value
' property and label, visibility and tooltip companions, and some also get formatted text. Setters
' write into the model, call MarkAsModified on it, and flag this item or the parent collection as
' changed. Labels, visibility and tooltips ask overridable hooks first and only then use the
' built-in text or rule, so a field's look can change without touching its value property.
' GetItemAsync replaces the model and clears Modified. SaveDataAsync runs
' BeforeUpdateUserCodeAsync, writes the row, then runs AfterUpdateUserCodeAsync, with the
' directory proxy stored on ParentCollection and m_DirectoryUserModel as the only state shared
' between saves.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioContactModel
Imports Zendevio.Models.ZendevioContactModel.ZendevioLanguageEnum
Imports Zendevio.Models.ZendevioContactModel.ZendevioRoleEnum
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.DataProxy


''' <summary>
''' View model for a single contact, wrapping a ZendevioContactModel. It exposes each column with
''' its label, visibility and tooltip, and saves the contact through the data service. The matching
''' directory user is created, updated or deleted before each write.
''' </summary>
Public Class ZendevioContactViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_AccountEnabled As Boolean
    ''' <summary>
    ''' Backing value for Password1. It lives only in this view model, and no code in this class
    ''' copies it into ItemModel.
    ''' </summary>
    Private m_Password1 As String
    ''' <summary>
    ''' Backing value for Password2, held in the same way as Password1. Nothing in this class
    ''' compares the two entries.
    ''' </summary>
    Private m_Password2 As String
    Private m_ZendevioRole_Administrator As Boolean
    Private m_ZendevioRole_Moderator As Boolean
    Private m_ZendevioRole_Translator As Boolean
    ''' <summary>
    ''' Photo bytes kept outside ItemModel. BeforeUpdateUserCodeAsync sends them to the directory
    ''' only while NewThumbnail is True.
    ''' </summary>
    Private m_Thumbnail As Byte()
    ''' <summary>
    ''' Backing value for NewSignInEmail. Apart from that property, no member of this class reads
    ''' it.
    ''' </summary>
    Private m_NewSignInEmail As String
    ''' <summary>
    ''' The model object for which CreateUserAsync last succeeded. BeforeUpdateUserCodeAsync
    ''' compares it with ItemModel by reference, so the match holds only while the very same model
    ''' instance is still wrapped. Loading or assigning another model ends it, even one with equal
    ''' data.
    ''' </summary>
    Private m_DirectoryUserModel As ZendevioContactModel

#Region "Combo Enums"

    ''' <summary>
    ''' Rebuilt from CoreFunctions.GetEnumList on every read and ordered by the pair's text, not by
    ''' the enum value, so the role choices come out alphabetically.
    ''' </summary>
    Public ReadOnly Property ZendevioRoleEnums() As IEnumerable(Of KeyValuePair(Of ZendevioRoleEnum, String))
        Get
            Dim enumList = CoreFunctions.GetEnumList(Of ZendevioRoleEnum)()
            Return enumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Single-choice view of ZendevioRole for a combo box. The ZendevioRole_Administrator,
    ''' _Moderator and _Translator flags further down edit single bits instead.
    ''' </summary>
    Public Property SelectedZendevioRole() As KeyValuePair(Of ZendevioRoleEnum, String)
        Get
            ' Picks the pair whose key, taken as an integer, equals the whole ZendevioRole. A role
            ' of 3, made of bits 1 and 2, matches only if the enum has a member worth exactly 3.
            ' Otherwise FirstOrDefault gives the default pair, whose Value is Nothing.
            Return ZendevioRoleEnums.Where(Function(x) CInt(x.Key) = ZendevioRole).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ZendevioRoleEnum, String))
            ' Goes through the ZendevioRole setter and so replaces every role bit with the chosen
            ' key. Picking a key worth 2 on a role of 5 leaves 2, and the usual modified marking
            ' follows.
            ZendevioRole = CInt(value.Key)
        End Set
    End Property


    ''' <summary>
    ''' Language choices, rebuilt and sorted by their text on each read in the same way as
    ''' ZendevioRoleEnums.
    ''' </summary>
    Public ReadOnly Property ZendevioLanguageEnums() As IEnumerable(Of KeyValuePair(Of ZendevioLanguageEnum, String))
        Get
            Dim enumList = CoreFunctions.GetEnumList(Of ZendevioLanguageEnum)()
            Return enumList.OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedZendevioLanguage() As KeyValuePair(Of ZendevioLanguageEnum, String)
        Get
            ' Same whole-value match as SelectedZendevioRole. A ZendevioLanguage holding several
            ' bits equals no single key, so the default pair is returned.
            Return ZendevioLanguageEnums.Where(Function(x) CInt(x.Key) = ZendevioLanguage).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ZendevioLanguageEnum, String))
            ' Replaces every language bit with the one picked. This is the only way this class
            ' writes ZendevioLanguage apart from the property itself.
            ZendevioLanguage = CInt(value.Key)
        End Set
    End Property

#End Region

#Region "ZendevioContactModel Properties"

    ''' <summary>
    ''' Re-types the base's ParentListCollection as the contact collection. Many members, among them
    ''' ModifiedChanged, Thumbnail, DisplayName and BeforeUpdateUserCodeAsync, dereference it
    ''' without a check, so an item used that way needs a collection.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ZendevioContactViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. After assigning it, GetItemAsync calls RaisePropertyChanged
    ''' with an empty name so that bindings reread everything from the new model.
    ''' </summary>
    Public Shadows Property ItemModel As ZendevioContactModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ZendevioContactModel)
            ItemModelBase = value
        End Set
    End Property


#Region "LastLoggedIn Property"

    ''' <summary>
    ''' A user-code value wins when UserGetFormattedValue returns True. Otherwise a stored date is
    ''' formatted in the current UI culture as two-digit day, abbreviated month name and two-digit
    ''' year, and a missing date yields an empty string.
    ''' </summary>
    Public ReadOnly Property LastLoggedIn_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("LastLoggedIn", FormattedValue) Then
                If LastLoggedIn.HasValue Then
                    ' String.Format boxes the Nullable as the Date it holds, so the custom
                    ' dd-MMM-yy pattern applies to the date itself.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastLoggedIn)
                End If
            End If
            Return FormattedValue
        End Get
    End Property


    <VSEditor("tblZendevioContact", "LastLoggedIn")>
    Public Property LastLoggedIn As Nullable(Of Date)
        Get
            ' In design mode a fixed sample is returned before ItemModel is looked at, so the
            ' getter needs no model there.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' With no model the date reads as Nothing. LastLoggedIn_IsChecked then gives False,
            ' and the Empty visibility rule hides the field in Edit mode.
            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.LastLoggedIn.HasValue Then
                Return ItemModel.LastLoggedIn
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Date))
            If ItemModel Is Nothing Then Return

            ' NV keeps the model's value from before the change and is passed to PropertyModified
            ' as the old value. The other setters use NV and PV the same way.
            Dim NV As Nullable(Of Date) = ItemModel.LastLoggedIn

            ' ChangePropertyValue writes into ItemModel.LastLoggedIn, and the notifications fire
            ' only when it returns True. _Visible is raised too because the Empty rule depends on
            ' whether a date is present.
            If ChangePropertyValue(ItemModel.LastLoggedIn, value, "LastLoggedIn") Then
                RaisePropertyChanged("LastLoggedIn")
                RaisePropertyChanged("LastLoggedIn_Formatted")
                RaisePropertyChanged("LastLoggedIn_Visible")
            End If

            ' These steps run whether or not the value changed. The model is marked modified, an
            ' attached item also flags the collection, and this item's own Modified is set every
            ' time.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("LastLoggedIn", NV)
        End Set
    End Property

    ''' <summary>
    ''' This class's UserGetLabelDsc has no LastLoggedIn case, so the label comes from
    ''' GetLanguageString with key LastLoggedIn rather than a key ending in _Label, which the listed
    ''' columns use.
    ''' </summary>
    Public ReadOnly Property LastLoggedIn_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("LastLoggedIn", FormattedValue) Then
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("LastLoggedIn", "Last Logged In")
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Check-box view that is ticked exactly when a date is stored.
    ''' </summary>
    Public Property LastLoggedIn_IsChecked() As Boolean
        Get
            Return LastLoggedIn.HasValue
        End Get
        Set(value As Boolean)
            Dim PV = LastLoggedIn.HasValue

            ' Unticking clears the date. Ticking stores today's date with no time part, even over
            ' an existing date. Both go through the LastLoggedIn setter, which does the modified
            ' marking and raises the value notifications.
            If value = False Then
                LastLoggedIn = Nothing
            Else
                LastLoggedIn = Now.Date
            End If

            RaisePropertyChanged("LastLoggedIn_IsChecked")
            RaisePropertyChanged("LastLoggedIn_Visible")
            ' PV is the ticked state from before the change. It is recorded under the _IsChecked
            ' name, beside the LastLoggedIn entry that the inner setter records.
            PropertyModified("LastLoggedIn_IsChecked", PV)
        End Set
    End Property

    Public ReadOnly Property LastLoggedIn_Visible As Boolean
        Get
            ' Visibility rule shared by the column properties. User code can force Hide or Show.
            ' For Empty the built-in rule applies: hide only in Edit mode when the column has no
            ' value, otherwise show. Any other result hides the field.
            Select Case UserCodeCheckVisibility("LastLoggedIn")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    ' Example: in Edit mode with no date stored this returns False. In any other
                    ' mode the field shows whether or not a date exists.
                    If ViewMode = ViewModeEnum.Edit Then
                        If Not LastLoggedIn.HasValue Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastLoggedIn_ToolTip As String
        Get
            ' UserDefinedToolTip supplies custom text. An empty result, or Nothing, which VB
            ' compares as equal to "", falls back to the fixed English prompt on the next line.
            Dim ToolTipDsc = UserDefinedToolTip("LastLoggedIn")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter LastLoggedIn"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "ZendevioID Property"

    <VSEditor("tblZendevioContact", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ZendevioID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Return

            ' Only ZendevioID itself is raised on a change. ZendevioIDStr, which is derived from
            ' it, is not raised by this setter.
            Dim NV As Guid = ItemModel.ZendevioID

            If ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
                RaisePropertyChanged("ZendevioID")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("ZendevioID", NV)
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ZendevioID", FormattedValue) Then
                ' UserGetLabelDsc lists ZendevioID, so its "ZendevioID :" text is used and this
                ' fallback is not reached.
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            ' ZendevioID applies no value test under Empty. Without a user-code override the field
            ' therefore shows in every mode, Edit included.
            Select Case UserCodeCheckVisibility("ZendevioID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("ZendevioID")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter ZendevioID"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "ZendevioLanguage Property"

    ''' <summary>
    ''' Lists the language bits set in ZendevioLanguage unless user code supplies the text. Names
    ''' are joined with " And " in the order the checks are written, not by bit value: 6, made of
    ''' bits 2 and 4, gives "French And German". Bits without a check add nothing, and 0 gives "".
    ''' </summary>
    Public ReadOnly Property ZendevioLanguage_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ZendevioLanguage", FormattedValue) Then
                If (ZendevioLanguage And 0) <> 0 Then
                    ' The separator is added only when a name is already present, so the first
                    ' name never gets a leading " And ".
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "None"
                End If
                If (ZendevioLanguage And 1) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Spanish"
                End If
                If (ZendevioLanguage And 1024) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Italian"
                End If
                If (ZendevioLanguage And 128) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Finnish"
                End If
                If (ZendevioLanguage And 16) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Danish"
                End If
                If (ZendevioLanguage And 16384) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Russian"
                End If
                If (ZendevioLanguage And 2) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "French"
                End If
                If (ZendevioLanguage And 2048) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Japanese"
                End If
                If (ZendevioLanguage And 256) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Hindi"
                End If
                If (ZendevioLanguage And 32) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Dutch"
                End If
                If (ZendevioLanguage And 32768) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Swedish"
                End If
                If (ZendevioLanguage And 4) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "German"
                End If
                If (ZendevioLanguage And 4096) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Norwegian"
                End If
                If (ZendevioLanguage And 512) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Icelandic"
                End If
                If (ZendevioLanguage And 64) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Estonian"
                End If
                If (ZendevioLanguage And 65536) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Welsh"
                End If
                If (ZendevioLanguage And 8) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Chinese"
                End If
                If (ZendevioLanguage And 8192) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Punjabi"
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblZendevioContact", "ZendevioLanguage")>
    Public Property ZendevioLanguage As Integer
        Get
            ' Design mode shows 0, so no language bits are set and the formatted text is empty.
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' For an Integer property Nothing becomes 0, so with no model the value reads as no
            ' languages.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ZendevioLanguage
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return

            Dim NV As Integer = ItemModel.ZendevioLanguage

            ' Only the value and its formatted text are raised on a change. ZendevioLanguageDsc,
            ' SelectedZendevioLanguage and ZendevioLanguage_Visible also read the value but are
            ' not raised here.
            If ChangePropertyValue(ItemModel.ZendevioLanguage, value, "ZendevioLanguage") Then
                RaisePropertyChanged("ZendevioLanguage")
                RaisePropertyChanged("ZendevioLanguage_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("ZendevioLanguage", NV)
        End Set
    End Property


    ''' <summary>
    ''' UserGetLabelDsc in this class has no ZendevioLanguage case, so GetLanguageString supplies
    ''' the label under the plain column key.
    ''' </summary>
    Public ReadOnly Property ZendevioLanguage_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ZendevioLanguage", FormattedValue) Then
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioLanguage", "Zendevio Language")
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Visible As Boolean
        Get
            ' Under Empty a value of 0 counts as empty and hides the field in Edit mode.
            Select Case UserCodeCheckVisibility("ZendevioLanguage")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If ZendevioLanguage = 0 Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One visibility switch per language check box, keyed as ZendevioLanguage_ plus the name.
    ''' Under Empty each box shows in every mode, because no value test is applied to a single bit.
    ''' </summary>
    Public ReadOnly Property ZendevioLanguage_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_None")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Spanish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Spanish")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Italian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Italian")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Finnish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Finnish")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Danish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Danish")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Russian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Russian")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_French_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_French")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Japanese_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Japanese")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Hindi_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Hindi")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Dutch_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Dutch")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Swedish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Swedish")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_German_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_German")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Norwegian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Norwegian")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Icelandic_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Icelandic")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Estonian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Estonian")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Welsh_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Welsh")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Chinese_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Chinese")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioLanguage_Punjabi_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioLanguage_Punjabi")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ZendevioLanguage_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("ZendevioLanguage")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter ZendevioLanguage"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "ZendevioName Property"

    ''' <summary>
    ''' MaxLength 50 is carried only by the attribute. The setter below stores a string of any
    ''' length.
    ''' </summary>
    <VSEditor("tblZendevioContact", "ZendevioName", MaxLength:=50)>
    Public Property ZendevioName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioName Value)"
            End If
            ' Nothing with no model. VB compares Nothing as equal to "", so ZendevioName_Visible
            ' treats both as empty.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ZendevioName
        End Get
        Set(value As String)
            If ItemModel Is Nothing Then Return
            ' A Nothing value is dropped without touching the model, so the name can be blanked
            ' only with an empty string.
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.ZendevioName

            If ChangePropertyValue(ItemModel.ZendevioName, value, "ZendevioName") Then
                RaisePropertyChanged("ZendevioName")
                ' _Visible is raised with the value because ZendevioName_Visible hides an empty
                ' name in Edit mode.
                RaisePropertyChanged("ZendevioName_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("ZendevioName", NV)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc lists ZendevioName, so this returns its text from key ZendevioName_Label,
    ''' and the fallback below is not used by this class's override.
    ''' </summary>
    Public ReadOnly Property ZendevioName_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ZendevioName", FormattedValue) Then
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioName", "Zendevio Name")
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If ZendevioName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioName_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("ZendevioName")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter ZendevioName"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "ZendevioRole Property"

    ''' <summary>
    ''' Same join as ZendevioLanguage_Formatted, applied to the role bits, with checks in the order
    ''' 1, 2, 4, 8192. So 6 gives "Moderator And Translator" and 8193 gives "Administrator And
    ''' Organisation".
    ''' </summary>
    Public ReadOnly Property ZendevioRole_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("ZendevioRole", FormattedValue) Then
                If (ZendevioRole And 0) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "None"
                End If
                If (ZendevioRole And 1) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Administrator"
                End If
                If (ZendevioRole And 2) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Moderator"
                End If
                If (ZendevioRole And 4) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Translator"
                End If
                If (ZendevioRole And 8192) <> 0 Then
                    If Not FormattedValue = "" Then FormattedValue += " And "
                    FormattedValue += "Organisation"
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblZendevioContact", "ZendevioRole")>
    Public Property ZendevioRole As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' Nothing becomes 0 here, so with no model ZendevioRoleDsc is "" and every role flag
            ' property reads False.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ZendevioRole
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return

            Dim NV As Integer = ItemModel.ZendevioRole

            If ChangePropertyValue(ItemModel.ZendevioRole, value, "ZendevioRole") Then
                RaisePropertyChanged("ZendevioRole")
                ' The formatted role text is refreshed with the value. The flag properties and
                ' ZendevioRoleDsc are not raised here.
                RaisePropertyChanged("ZendevioRole_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("ZendevioRole", NV)
        End Set
    End Property


    ''' <summary>
    ''' UserGetLabelDsc lists ZendevioRole, so the text under key ZendevioRole_Label is returned
    ''' instead of the fallback.
    ''' </summary>
    Public ReadOnly Property ZendevioRole_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ZendevioRole", FormattedValue) Then
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioRole", "Zendevio Role")
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ZendevioRole_Visible As Boolean
        Get
            ' Under Empty a role of 0 hides the field in Edit mode.
            Select Case UserCodeCheckVisibility("ZendevioRole")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If ZendevioRole = 0 Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each role check box has its own visibility key, ZendevioRole_ plus the role name, and shows
    ''' in every mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ZendevioRole_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_None")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioRole_Administrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Administrator")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioRole_Moderator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Moderator")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioRole_Translator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Translator")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioRole_Organisation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioRole_Organisation")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ZendevioRole_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("ZendevioRole")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter ZendevioRole"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "TermsAndConditionsAgreed Property"

    ''' <summary>
    ''' Same formatting as LastLoggedIn_Formatted. User-code text comes first, then the stored date
    ''' in the UI culture as two-digit day, short month name and two-digit year, and "" when no date
    ''' is stored.
    ''' </summary>
    Public ReadOnly Property TermsAndConditionsAgreed_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("TermsAndConditionsAgreed", FormattedValue) Then
                If TermsAndConditionsAgreed.HasValue Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TermsAndConditionsAgreed)
                End If
            End If
            Return FormattedValue
        End Get
    End Property


    <VSEditor("tblZendevioContact", "TermsAndConditionsAgreed")>
    Public Property TermsAndConditionsAgreed As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            If ItemModel Is Nothing Then Return Nothing

            If ItemModel.TermsAndConditionsAgreed.HasValue Then
                Return ItemModel.TermsAndConditionsAgreed
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Date))
            If ItemModel Is Nothing Then Return

            Dim NV As Nullable(Of Date) = ItemModel.TermsAndConditionsAgreed

            ' _Visible is raised with the value because an unset agreement date hides the field in
            ' Edit mode.
            If ChangePropertyValue(ItemModel.TermsAndConditionsAgreed, value, "TermsAndConditionsAgreed") Then
                RaisePropertyChanged("TermsAndConditionsAgreed")
                RaisePropertyChanged("TermsAndConditionsAgreed_Formatted")
                RaisePropertyChanged("TermsAndConditionsAgreed_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("TermsAndConditionsAgreed", NV)
        End Set
    End Property

    ''' <summary>
    ''' No case for this column in UserGetLabelDsc, so the label is looked up in GetLanguageString
    ''' under key TermsAndConditionsAgreed.
    ''' </summary>
    Public ReadOnly Property TermsAndConditionsAgreed_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("TermsAndConditionsAgreed", FormattedValue) Then
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("TermsAndConditionsAgreed", "Terms And Conditions Agreed")
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Ticking stores today's date as the agreement date and unticking removes it. Both go through
    ''' TermsAndConditionsAgreed, so the model and flags are marked there, and ticking again
    ''' replaces an older date with today's.
    ''' </summary>
    Public Property TermsAndConditionsAgreed_IsChecked() As Boolean
        Get
            Return TermsAndConditionsAgreed.HasValue
        End Get
        Set(value As Boolean)
            ' PV, the earlier ticked state, is logged under the _IsChecked name, separately from
            ' the date change the inner setter logs.
            Dim PV = TermsAndConditionsAgreed.HasValue

            If value = False Then
                TermsAndConditionsAgreed = Nothing
            Else
                TermsAndConditionsAgreed = Now.Date
            End If

            RaisePropertyChanged("TermsAndConditionsAgreed_IsChecked")
            RaisePropertyChanged("TermsAndConditionsAgreed_Visible")
            PropertyModified("TermsAndConditionsAgreed_IsChecked", PV)
        End Set
    End Property

    Public ReadOnly Property TermsAndConditionsAgreed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermsAndConditionsAgreed")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Not TermsAndConditionsAgreed.HasValue Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TermsAndConditionsAgreed_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("TermsAndConditionsAgreed")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter TermsAndConditionsAgreed"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The assignment order matters. ParentListCollection is set first because ParentCollection,
    ''' used below when Attach is True, reads it. InitialiseViewModel and DefineMenuToolBar run
    ''' last, after the model, the lookup view model, the attach flag, ComplexViewModel and
    ''' ItemTypeDsc are all in place.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioContactViewModelCollection, Attach As Boolean, ItemModel As Tortenix.Xperios.Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = itemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached items join the collection's VmList. This line dereferences the collection,
        ' so Attach True needs a non-Nothing collection.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ZendevioContacts"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a designer instance. The model passed to the constructor is Nothing, so
    ''' InitialiseViewModel and DefineMenuToolBar run before a model exists. An empty
    ''' ZendevioContactModel is put in place only afterwards.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioContactViewModel_DesignMode() As ZendevioContactViewModel
        Get
            ' Attach is True, so this design-time instance is also added to the new collection's
            ' VmList.
            Dim VM = New ZendevioContactViewModel(New ZendevioContactViewModelCollection, True, Nothing)
            Dim M = New ZendevioContactModel
            ' Itemmodelbase is the same member as ItemModelBase, since VB identifiers are not
            ' case-sensitive.
            VM.Itemmodelbase = M
            Return VM
        End Get
    End Property

#End Region

#Region "Subs and Functions"

    ''' <summary>
    ''' Returns up to two letters. With a space, it takes the first A to Z letter of the whole text
    ''' and the first after the first space, both upper case, so "blue sky" gives "BS". Without a
    ''' space, it takes the first letter upper case and the next letter lower case, so "admin" gives
    ''' "Ad". Text with no letters A to Z gives "", and Nothing throws at IndexOf.
    ''' </summary>
    Public Function GetAbbreviation(Description As String) As String
        Dim SpacePos As Integer = Description.IndexOf(" ")
        If SpacePos >= 0 Then
            ' Substring keeps the space itself, which GetFirstAbbrvChar skips along with digits:
            ' "3rd floor" gives "RF", because "3" is skipped before the first letter is found.
            Return GetFirstAbbrvChar(Description) & GetFirstAbbrvChar(Description.Substring(SpacePos))
        Else
            Return GetFirstDoubleAbbrvChar(Description)
        End If
    End Function

    ''' <summary>
    ''' Scans the upper-cased text and returns the first character between A and Z as a
    ''' one-character string, or "" when there is none. Accented letters fall outside that range
    ''' even when upper-cased, so they are skipped.
    ''' </summary>
    Private Function GetFirstAbbrvChar(Dsc As String) As String
        Dim Result As String = ""
        For Each C As Char In Dsc.ToUpper.ToCharArray
            Select Case C
                Case "A"c To "Z"c
                    Result = C
                    Exit For
            End Select
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Finds the first A to Z letter by position, then appends the next A to Z letter after it in
    ''' lower case. A single letter such as "x" gives "X" because the remainder is empty.
    ''' </summary>
    Private Function GetFirstDoubleAbbrvChar(Dsc As String) As String
        Dim Result As String = ""
        If Dsc <> "" Then
            For i As Integer = 0 To Dsc.Length - 1
                Dim C As Char() = Dsc.ToUpper.ToCharArray(i, 1)
                ' Compares one-character strings rather than Char values, and each pass
                ' upper-cases the whole text again to take the character at position i.
                If New String(C) >= "A" AndAlso New String(C) <= "Z" Then
                    Result = New String(C) & GetFirstAbbrvChar(Dsc.Substring(i + 1)).ToLower
                    Exit For
                End If
            Next
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Supplies translated label text for 11 column names, each looked up under the column name
    ''' plus _Label with a default ending in " :". It returns True once FormattedValue is filled.
    ''' For any other name it returns False and leaves FormattedValue untouched, so the calling
    ''' _Label property uses its own fallback.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "StripeCustIDTest"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("StripeCustIDTest_Label", "Stripe Cust ID Test :")
                Return True
            Case "ZendevioID"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioID_Label", "ZendevioID :")
                Return True
            Case "ZendevioName"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioName_Label", "Zendevio Name :")
                Return True
            Case "Title"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Title_Label", "Title :")
                Return True
            Case "Surname"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Surname_Label", "Surname :")
                Return True
            Case "DisplayName"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("DisplayName_Label", "Display Name :")
                Return True
            Case "AddressLine2"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("AddressLine2_Label", "Address Line 2 :")
                Return True
            Case "Password"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Password_Label", "Password :")
                Return True
            Case "ZendevioRole"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("ZendevioRole_Label", "Zendevio Role :")
                Return True
            Case "CreationType"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("CreationType_Label", "Creation Type :")
                Return True
            Case "StripeCustID"
                FormattedValue = Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("StripeCustID_Label", "Stripe Cust ID :")
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Copies this item's Modified value onto ParentCollection each time the base calls this hook,
    ''' so clearing the item also clears the collection flag. A collection must be present for this
    ''' to run.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        ParentCollection.Modified = Me.Modified
    End Sub

#End Region

#Region "ZendevioContactProxy Methods"

    ''' <summary>
    ''' Loads only when no model is held, by calling GetItemAsync with no dependants and the ID that
    ''' ZendevioID reads at that moment. When a model is present it returns a new reply without any
    ''' service call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads by the current ZendevioID, so the wrapped model must already carry the right ID.
        Return Await GetItemAsync(ZendevioID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before anything else runs and stays set even when no load follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no load is needed, a new reply is returned and the
        ' current model is kept.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded here only for a standalone item with no parent collection. Items
        ' inside a collection skip this step.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()
        ' A new proxy built with UseMaster is created for each request. BeforeGetItem runs first,
        ' so any preparation it does happens before the fetch.
        Dim Reply = Await New ZendevioContactProxy(UseMaster).GetZendevioContactAsync(ID)
        If Reply.Success Then
            ' The proxy can report success with no model. That case becomes a failure whose error
            ' text names the requested ID, and ItemModel is left as it was.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("ZendevioContact with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext
            End If
            ItemModel = Reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' An empty property name is the INotifyPropertyChanged convention for "all
            ' properties", so every binding rereads from the new model.
            RaisePropertyChanged("")
            ' Cleared last, after the linked-table step and AfterGetItemAsync have run, so the new
            ' model starts out unmodified.
            Me.Modified = False
        End If
        ' On a failed fetch the model is unchanged and the proxy's reply is returned as a
        ' ServerReplyContext.
        Return Reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Does no work and returns a new reply.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Loads nothing for a contact. GetItemAsync still awaits it between setting the model and
    ''' AfterGetItemAsync.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Directory sync runs before the row write. If it fails, for example on the photo upload
        ' after the directory user was created, the row is not written and that reply is returned.
        Dim Reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If Reply.Success Then
            ' The row write uses a new proxy built with UseMaster, as the fetch does, and is sent
            ' the whole ItemModel.
            Reply = Await New ZendevioContactProxy(UseMaster).UpdateZendevioContactAsync(ItemModel)
            If Reply.Success Then
                Reply = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared only when all three steps succeed. Any failure returns that
                ' step's reply and leaves Modified as it was.
                If Reply.Success Then Me.Modified = False
            End If
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Fetches nothing. It sets the flag and returns True at once, so the call from GetItemAsync
    ''' always reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        ' A new directory proxy is stored on the parent collection on every save, replacing any
        ' earlier one. This line needs ParentCollection to be set.
        ParentCollection.ZendevioADProxy = New ZendevioADProxy

        ' When an earlier save of this model already created the directory user but stopped
        ' before the row was written, that user is updated as for a modified contact rather than
        ' created again.
        Dim SaveState = ItemModel.ObjectState
        If SaveState = ObjectStateEnum.Added AndAlso m_DirectoryUserModel Is ItemModel Then SaveState = ObjectStateEnum.Modified
        Select Case SaveState
            Case ObjectStateEnum.Added
                ' CreateUserAsync receives the whole model. Its reply carries the created user's
                ' model, whose ZendevioID is copied in next.
                Dim CreateReply = Await ParentCollection.ZendevioADProxy.CreateUserAsync(ItemModel)
                If CreateReply.Success Then
                    ' The directory ID is copied into the model before SaveDataAsync writes the
                    ' row. The stored contact therefore carries the same ID as the directory user.
                    ' This goes through the ZendevioID setter, so it also marks the item and
                    ' collection modified.
                    ZendevioID = CreateReply.Model.ZendevioID
                    m_DirectoryUserModel = ItemModel
                    ' The photo is sent only after the user exists, because it is keyed by the ID
                    ' just copied in. Its reply replaces the create reply, so an upload failure
                    ' fails the save. NewThumbnail then stays True, and the next save takes the
                    ' Modified path and retries the upload.
                    If Thumbnail IsNot Nothing AndAlso NewThumbnail Then
                        Reply = Await ParentCollection.ZendevioADProxy.UpdateUserThumbnailAsync(ZendevioID, Thumbnail)
                        If Reply.Success Then NewThumbnail = False
                    End If
                Else
                    ' The create error is copied into the fresh reply, so SaveDataAsync stops
                    ' before writing the row and m_DirectoryUserModel is not set.
                    Reply.SetError(CreateReply.ErrorContext, "")
                End If
            Case ObjectStateEnum.Modified
                ' The directory user is updated first, and a failed update skips the photo upload
                ' and returns the update's reply.
                Reply = Await ParentCollection.ZendevioADProxy.UpdateUserAsync(ItemModel)
                If Reply.Success AndAlso Thumbnail IsNot Nothing AndAlso NewThumbnail Then
                    ' The photo is keyed by ZendevioID, which for a modified contact already holds
                    ' the directory ID loaded with the row.
                    Reply = Await ParentCollection.ZendevioADProxy.UpdateUserThumbnailAsync(ZendevioID, Thumbnail)
                    If Reply.Success Then NewThumbnail = False
                End If
            Case ObjectStateEnum.Deleted
                ' Deletion is keyed by the stored ZendevioID. The photo fields are not touched.
                Reply = Await ParentCollection.ZendevioADProxy.DeleteUserByIDAsync(ZendevioID)
        End Select

        ' For any other object state no directory call is made, and the new reply created at the
        ' top goes back to SaveDataAsync.
        Return Reply
    End Function

#End Region

#Region "IBaseTypeViewModel Properties"

    ''' <summary>
    ''' Passed through from the parent collection, or Nothing for an item that has none.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as ParentUpdateableViewModel, for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Overriden Calls from base Proxy"

    ''' <summary>
    ''' Design mode returns a sample. With no model the getter gives Nothing, which AbbrvDsc and
    ''' DisplayNameHeading turn into "".
    ''' </summary>
    Public Property DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.DisplayName
        End Get
        Set(value As String)
            ' A Nothing value is ignored. Both ItemModel and ParentCollection are read below
            ' without a check, so both must be set.
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.DisplayName

            If ChangePropertyValue(ItemModel.DisplayName, value, "DisplayName") Then RaisePropertyChanged("DisplayName")

            ItemModel.MarkAsModified()
            ' From here on the setters flag the collection when attached and the item itself
            ' otherwise, never both. The column setters above always set the item's own Modified
            ' as well.
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("DisplayName", NV)

            ' AbbrvDsc is raised because it is built from DisplayName. The collection's
            ' ShowAddUserMsg is raised on every call, whether or not the value changed.
            ParentCollection.RaisePropertyChanged("ShowAddUserMsg")
            RaisePropertyChanged("AbbrvDsc")
        End Set
    End Property

    ''' <summary>
    ''' Caption lookups with no matching column property. Each passes its key and an English text to
    ''' GetLanguageString and is read afresh on every binding.
    ''' </summary>
    Public ReadOnly Property AddNewUser_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("AddNewUser_Label", "AddAsync New User")
        End Get
    End Property

    Public ReadOnly Property EmailSignIn_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("EmailSignIn_Label", "Email Sign In : ")
        End Get
    End Property

    Public ReadOnly Property PrincipleSignIn_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("PrincipleSignIn_Label", "Principle Sign In : ")
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("FirstName_Label", "First Name : ")
        End Get
    End Property

    Public ReadOnly Property PhoneNo_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("PhoneNo_Label", "Phone Number : ")
        End Get
    End Property

    Public ReadOnly Property MobileNo_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("MobileNo_Label", "Mobile Number : ")
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("AddressLine1_Label", "Addess Line 1 :")
        End Get
    End Property

    Public ReadOnly Property CityTown_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("CityTown_Label", "City/Town :")
        End Get
    End Property

    Public ReadOnly Property StateCounty_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("StateCounty_Label", "State/County :")
        End Get
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("PostCode_Label", "PostCode :")
        End Get
    End Property

    Public ReadOnly Property Country_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Country_Label", "Country :")
        End Get
    End Property

    Public ReadOnly Property Country_ToolTip As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Country_ToolTip", "Select the Country")
        End Get
    End Property

    Public ReadOnly Property Nationality_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Nationality_Label", "Nationality :")
        End Get
    End Property

    Public ReadOnly Property Nationality_ToolTip As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("Nationality_ToolTip", "Selec the Nationality")
        End Get
    End Property

    Public ReadOnly Property DisplayLanguage_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("DisplayLanguage_Label", "Display Language :")
        End Get
    End Property

    Public ReadOnly Property DisplayLanguage_ToolTip As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("DisplayLanguage_ToolTip", "Select the Display Language")
        End Get
    End Property

    Public ReadOnly Property FirstLanguage_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("FirstLanguage_Label", "First Language :")
        End Get
    End Property

    Public ReadOnly Property FirstLanguage_ToolTip As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("FirstLanguage_ToolTip", "Select the First Language")
        End Get
    End Property

    Public ReadOnly Property NewPassword_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("NewPassword_Label", "New Password :")
        End Get
    End Property

    Public ReadOnly Property OldEmail_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("OldEmail_Label", "Old Email :")
        End Get
    End Property

    Public ReadOnly Property NewEmail_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("NewEmail_Label", "New Email :")
        End Get
    End Property

    Public ReadOnly Property VerifyPassword_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("VerifyPassword_Label", "Verify Password :")
        End Get
    End Property

    Public ReadOnly Property TandCAgreed_Label As String
        Get
            Return Zendevio.ViewModels.ZendevioLanguage.GetLanguageString("TandCAgreed_Label", "T and C Agreed :")
        End Get
    End Property

#Region "DisplayName Column"
    ''' <summary>
    ''' DisplayName is listed in UserGetLabelDsc, so this returns the text under key
    ''' DisplayName_Label, and the plain "Display Name" fallback is not reached through this class's
    ''' override.
    ''' </summary>
    Public ReadOnly Property DisplayName_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("DisplayName", FormattedValue) Then
                FormattedValue = "Display Name"
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property DisplayName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisplayName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Edit mode hides an empty or Nothing display name under the Empty rule.
                        If DisplayName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisplayName_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("DisplayName")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Display Name"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "AccountEnabled Column"
    ''' <summary>
    ''' Neither accessor checks for a model or design mode, so reading or writing needs ItemModel to
    ''' be set.
    ''' </summary>
    Public Property AccountEnabled As Boolean
        Get
            Return ItemModel.AccountEnabled
        End Get
        Set(value As Boolean)
            ' NV is a String, so the old Boolean is recorded as its text form, "True" or "False".
            Dim NV As String = ItemModel.AccountEnabled

            If ChangePropertyValue(ItemModel.AccountEnabled, value, "AccountEnabled") Then RaisePropertyChanged("AccountEnabled")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("AccountEnabled", NV)
        End Set
    End Property
#End Region

#Region "GivenName Column"
    ''' <summary>
    ''' Plain name column. Setting it does not refill DisplayName, while Surname and acs_user_id do.
    ''' </summary>
    Public Property GivenName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GivenName Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.GivenName
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.GivenName

            If ChangePropertyValue(ItemModel.GivenName, value, "GivenName") Then RaisePropertyChanged("GivenName")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("GivenName", NV)
        End Set
    End Property

    ''' <summary>
    ''' No GivenName case in UserGetLabelDsc, so the untranslated text "Given Name" is returned.
    ''' </summary>
    Public ReadOnly Property GivenName_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("GivenName", FormattedValue) Then
                FormattedValue = "Given Name"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property GivenName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GivenName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If GivenName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GivenName_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("GivenName")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Given Name"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "Surname Column"
    Public Property Surname As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Surname Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Surname
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.Surname

            If ChangePropertyValue(ItemModel.Surname, value, "Surname") Then RaisePropertyChanged("Surname")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("Surname", NV)

            ' DisplayName is filled only while it is empty or Nothing. With GivenName "North" and
            ' Surname "Star" it becomes "North Star". If Surname is set first it becomes " Star",
            ' which is no longer empty, so later edits leave it alone. The inner DisplayName
            ' setter does its own marking and notifications.
            If DisplayName = "" Then
                DisplayName = GivenName & " " & Surname
                RaisePropertyChanged("DisplayName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Surname is listed in UserGetLabelDsc, so its translated text is returned, and "Lastname" is
    ''' not used by this class's override.
    ''' </summary>
    Public ReadOnly Property Surname_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("Surname", FormattedValue) Then
                FormattedValue = "Lastname"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Surname_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Surname")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Surname = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Surname_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("Surname")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Last Name"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "StreetAddress Column"
    ''' <summary>
    ''' Model column StreetAddress, labelled and prompted as the first address line.
    ''' </summary>
    Public Property StreetAddress As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(StreetAddress Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.StreetAddress
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.StreetAddress

            If ChangePropertyValue(ItemModel.StreetAddress, value, "StreetAddress") Then RaisePropertyChanged("StreetAddress")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("StreetAddress", NV)
        End Set
    End Property

    Public ReadOnly Property StreetAddress_Label As String
        Get
            Dim FormattedValue As String = ""
            ' Untranslated fallback, since UserGetLabelDsc has no StreetAddress case.
            If Not UserGetLabelDsc("StreetAddress", FormattedValue) Then
                FormattedValue = "Address Line 1"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property StreetAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StreetAddress")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If StreetAddress = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StreetAddress_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("StreetAddress")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Address Line 1"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "City Column"
    ''' <summary>
    ''' Town or city text, with the same Nothing-ignoring setter and flagging rule as the other
    ''' string columns here.
    ''' </summary>
    Public Property City As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(City Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.City
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.City

            If ChangePropertyValue(ItemModel.City, value, "City") Then RaisePropertyChanged("City")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("City", NV)
        End Set
    End Property

    Public ReadOnly Property City_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("City", FormattedValue) Then
                FormattedValue = "Town/City"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property City_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("City")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If City = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property City_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("City")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Town/City"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "State Column"
    ''' <summary>
    ''' State or county text, handled like City.
    ''' </summary>
    Public Property State As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(State Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.State
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.State

            If ChangePropertyValue(ItemModel.State, value, "State") Then RaisePropertyChanged("State")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("State", NV)
        End Set
    End Property

    Public ReadOnly Property State_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("State", FormattedValue) Then
                FormattedValue = "State/County"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property State_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("State")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If State = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property State_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("State")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter State/County"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "CountryCode Column"
    ''' <summary>
    ''' The stored value is the three-letter code. This property maps it to a Country in
    ''' ZendevioCountryList. A code missing from the list reads as Nothing, which also hides the
    ''' field in Edit mode through CountryCode_Visible.
    ''' </summary>
    Public Property Country As Culture.Country
        Get
            ' Design mode and a missing model both give Nothing, which CountryCode_Formatted
            ' passes on.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel Is Nothing Then Return Nothing

            ' Searches ZendevioCountryList by three-letter code on every read, and the first match
            ' wins if codes repeat.
            Return Culture.ZendevioCountryList.FirstOrDefault(Function(x) x.Country3Code = ItemModel.CountryCode)
        End Get
        Set(value As Culture.Country)
            If value Is Nothing Then Return

            ' The code is written straight to the model without ChangePropertyValue.
            ' CountryCode_Formatted is raised even when the same country is picked again, and no
            ' notification named Country is raised.
            ItemModel.CountryCode = value.Country3Code
            RaisePropertyChanged("CountryCode_Formatted")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property CountryCode_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("CountryCode", FormattedValue) Then
                FormattedValue = "CountryCode"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CountryCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Country Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CountryCode_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("CountryCode")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter CountryCode Name"
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Country name for display, or Nothing when the stored code is not in the list. Each read of
    ''' Country repeats the search.
    ''' </summary>
    Public ReadOnly Property CountryCode_Formatted As String
        Get
            If Country Is Nothing Then Return Nothing
            Return Country.CountryName
        End Get
    End Property
#End Region

#Region "PostalCode Column"
    ''' <summary>
    ''' Postal code text, stored as entered with no format check in this class.
    ''' </summary>
    Public Property PostalCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostalCode Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.PostalCode
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.PostalCode

            If ChangePropertyValue(ItemModel.PostalCode, value, "PostalCode") Then RaisePropertyChanged("PostalCode")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("PostalCode", NV)
        End Set
    End Property

    Public ReadOnly Property PostalCode_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("PostalCode", FormattedValue) Then
                FormattedValue = "PostalCode"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property PostalCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostalCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If PostalCode = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PostalCode_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("PostalCode")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Post Code"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "UserType Column"
    ''' <summary>
    ''' User type text, handled like the other string columns, with an untranslated label fallback.
    ''' </summary>
    Public Property UserType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UserType Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.UserType
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.UserType

            If ChangePropertyValue(ItemModel.UserType, value, "UserType") Then RaisePropertyChanged("UserType")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("UserType", NV)
        End Set
    End Property

    Public ReadOnly Property UserType_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("UserType", FormattedValue) Then
                FormattedValue = "User Type"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property UserType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If UserType = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserType_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("UserType")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter User Type"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "Title Column"
    ''' <summary>
    ''' Title is listed in UserGetLabelDsc, so Title_Label returns the text under key Title_Label.
    ''' </summary>
    Public Property Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Title
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.Title

            If ChangePropertyValue(ItemModel.Title, value, "Title") Then RaisePropertyChanged("Title")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("Title", NV)
        End Set
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("Title", FormattedValue) Then
                FormattedValue = "Title"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Title = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("Title")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Title"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "LandLine Column"
    ''' <summary>
    ''' The model member is spelled Landline. Notifications and PropertyModified use the view
    ''' model's name, LandLine.
    ''' </summary>
    Public Property LandLine As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Landline
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.Landline

            If ChangePropertyValue(ItemModel.Landline, value, "LandLine") Then RaisePropertyChanged("LandLine")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("LandLine", NV)
        End Set
    End Property

    Public ReadOnly Property LandLine_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("LandLine", FormattedValue) Then
                FormattedValue = "Landline"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property LandLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If LandLine = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LandLine_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("LandLine")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Landline"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "Mobile Column"
    Public Property Mobile As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Mobile
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.Mobile

            If ChangePropertyValue(ItemModel.Mobile, value, "Mobile") Then RaisePropertyChanged("Mobile")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("Mobile", NV)
        End Set
    End Property

    Public ReadOnly Property Mobile_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("Mobile", FormattedValue) Then
                FormattedValue = "Mobile"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Mobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Mobile = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Mobile_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("Mobile")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Mobile"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "AddressLine2 Column"
    ''' <summary>
    ''' The model member is Addressline2, while AddressLine2 is the name used for notifications and
    ''' for the UserGetLabelDsc case.
    ''' </summary>
    Public Property AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Addressline2
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.Addressline2

            If ChangePropertyValue(ItemModel.Addressline2, value, "AddressLine2") Then RaisePropertyChanged("AddressLine2")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("AddressLine2", NV)
        End Set
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("AddressLine2", FormattedValue) Then
                FormattedValue = "Address Line 2"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If AddressLine2 = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AddressLine2_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("AddressLine2")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter AddressLine2 Name"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "UserPrincipalName Column"
    ''' <summary>
    ''' Principal name text for the directory user, stored as entered.
    ''' </summary>
    Public Property UserPrincipalName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UserPrincipalName Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.UserPrincipalName
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.UserPrincipalName

            If ChangePropertyValue(ItemModel.UserPrincipalName, value, "UserPrincipalName") Then RaisePropertyChanged("UserPrincipalName")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("UserPrincipalName", NV)
        End Set
    End Property

    Public ReadOnly Property UserPrincipalName_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("UserPrincipalName", FormattedValue) Then
                FormattedValue = "Principal Name"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property UserPrincipalName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserPrincipalName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If UserPrincipalName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserPrincipalName_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("UserPrincipalName")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Principal Name"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "CreationType Column"
    ''' <summary>
    ''' CreationType is listed in UserGetLabelDsc, so its label comes from key CreationType_Label.
    ''' </summary>
    Public Property CreationType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CreationType Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.CreationType
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.CreationType

            If ChangePropertyValue(ItemModel.CreationType, value, "CreationType") Then RaisePropertyChanged("CreationType")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("CreationType", NV)
        End Set
    End Property

    Public ReadOnly Property CreationType_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("CreationType", FormattedValue) Then
                FormattedValue = "Creation Type"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property CreationType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreationType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If CreationType = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CreationType_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("CreationType")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Creation Type"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "Password Column"
    ''' <summary>
    ''' Password1 and Password2 call ChangePropertyValue without a property name and mark nothing
    ''' modified, so typing in them does not make the item dirty or reach the model.
    ''' </summary>
    Public Property Password1 As String
        Get
            Return m_Password1
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Password1, value) Then RaisePropertyChanged("Password1")
        End Set
    End Property

    Public Property Password2 As String
        Get
            Return m_Password2
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Password2, value) Then RaisePropertyChanged("Password2")
        End Set
    End Property

    ''' <summary>
    ''' Unlike Password1 and Password2, this writes the model's Password column and goes through the
    ''' full modified marking.
    ''' </summary>
    Public Property Password As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Password Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.Password
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.Password

            If ChangePropertyValue(ItemModel.Password, value, "Password") Then RaisePropertyChanged("Password")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("Password", NV)
        End Set
    End Property

    Public ReadOnly Property Password_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("Password", FormattedValue) Then
                FormattedValue = "Password"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Password_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Password")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Edit mode hides the password row when the model holds no password.
                        If Password = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Password_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("Password")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Password"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "NationalityCode Column"
    ''' <summary>
    ''' Same pattern as Country. The nationality code is looked up in ZendevioNationalityList,
    ''' Nothing is ignored on set, and the code is written directly with no PropertyModified entry.
    ''' </summary>
    Public Property Nationality As Culture.Nationality
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel Is Nothing Then Return Nothing

            ' Searches ZendevioNationalityList by NationalityCode, and an unknown code reads as
            ' Nothing.
            Return Culture.ZendevioNationalityList.FirstOrDefault(Function(x) x.NationalityCode = ItemModel.NationalityCode)
        End Get
        Set(value As Culture.Nationality)
            If value Is Nothing Then Return

            ItemModel.NationalityCode = value.NationalityCode
            ' Only NationalityCode_Formatted is raised. No notification named Nationality is
            ' raised.
            RaisePropertyChanged("NationalityCode_Formatted")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("NationalityCode", FormattedValue) Then
                FormattedValue = "NationalityCode"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NationalityCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Nationality Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NationalityCode_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("NationalityCode")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter NationalityCode"
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Nationality text for display, or Nothing when the stored code is not in the list.
    ''' </summary>
    Public ReadOnly Property NationalityCode_Formatted As String
        Get
            If Nationality Is Nothing Then Return Nothing
            Return Nationality.Nationality
        End Get
    End Property
#End Region

#Region "LanguageCode Column"
    Public Property Language As Culture.Language
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel Is Nothing Then Return Nothing

            ' Matches the two-letter code against ZendevioSupportedLanguageList. FirstLanguage
            ' uses ZendevioLanguageList instead, so a code found only in the other list reads as
            ' Nothing here.
            Return Culture.ZendevioSupportedLanguageList.FirstOrDefault(Function(x) x.Language2Code = ItemModel.LanguageCode)
        End Get
        Set(value As Culture.Language)
            If value Is Nothing Then Return

            ' Stores the two-letter code of the chosen language, bypassing ChangePropertyValue as
            ' Country does.
            ItemModel.LanguageCode = value.Language2Code
            RaisePropertyChanged("LanguageCode_Formatted")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property LanguageCode_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("LanguageCode", FormattedValue) Then
                FormattedValue = "LanguageCode"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property LanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LanguageCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If Language Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LanguageCode_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("LanguageCode")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter LanguageCode"
            Return ToolTipDsc
        End Get
    End Property

    Public ReadOnly Property LanguageCode_Formatted As String
        Get
            ' Nothing when the stored code is missing from ZendevioSupportedLanguageList.
            If Language Is Nothing Then Return Nothing
            Return Language.LanguageName
        End Get
    End Property
#End Region

#Region "FirstLanguageCode Column"
    Public Property FirstLanguage As Culture.Language
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel Is Nothing Then Return Nothing

            ' Looks up ZendevioLanguageList, not the supported-language list used by Language.
            Return Culture.ZendevioLanguageList.FirstOrDefault(Function(x) x.Language2Code = ItemModel.FirstLanguageCode)
        End Get
        Set(value As Culture.Language)
            If value Is Nothing Then Return

            ' Stores the chosen two-letter code. Only the formatted text is raised, not
            ' FirstLanguage.
            ItemModel.FirstLanguageCode = value.Language2Code
            RaisePropertyChanged("FirstLanguageCode_Formatted")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property FirstLanguageCode_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("FirstLanguageCode", FormattedValue) Then
                FormattedValue = "FirstLanguageCode"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property FirstLanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstLanguageCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        If FirstLanguage Is Nothing Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstLanguageCode_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("FirstLanguageCode")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter FirstLanguageCode"
            Return ToolTipDsc
        End Get
    End Property

    Public ReadOnly Property FirstLanguageCode_Formatted As String
        Get
            ' Nothing when the stored code is missing from ZendevioLanguageList.
            If FirstLanguage Is Nothing Then Return Nothing
            Return FirstLanguage.LanguageName
        End Get
    End Property
#End Region

#Region "StripeCustID Column"
    Public Property StripeCustID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(StripeCustID Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.StripeCustID
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.StripeCustID

            If ChangePropertyValue(ItemModel.StripeCustID, value, "StripeCustID") Then RaisePropertyChanged("StripeCustID")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("StripeCustID", NV)
        End Set
    End Property

    ''' <summary>
    ''' StripeCustID is listed in UserGetLabelDsc, so the text under key StripeCustID_Label is
    ''' returned instead of this fallback.
    ''' </summary>
    Public ReadOnly Property StripeCustID_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("StripeCustID", FormattedValue) Then
                FormattedValue = "Stripe Cust ID"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property StripeCustID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StripeCustID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    ' Under the default rule, customer IDs are shown only when the collection
                    ' reports IsZendevioManager. ParentCollection must be set for this check.
                    If Not ParentCollection.IsZendevioManager Then Return False
                    If ViewMode = ViewModeEnum.Edit Then
                        If StripeCustID = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StripeCustID_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("StripeCustID")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Stripe Cust ID"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "StripeCustIDTest Column"
    Public Property StripeCustIDTest As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(StripeCustIDTest Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.StripeCustIDTest
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.StripeCustIDTest

            If ChangePropertyValue(ItemModel.StripeCustIDTest, value, "StripeCustIDTest") Then RaisePropertyChanged("StripeCustIDTest")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("StripeCustIDTest", NV)
        End Set
    End Property

    ''' <summary>
    ''' Listed in UserGetLabelDsc, so the text under key StripeCustIDTest_Label is returned, not
    ''' "Test Stripe Customer ID".
    ''' </summary>
    Public ReadOnly Property StripeCustIDTest_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("StripeCustIDTest", FormattedValue) Then
                FormattedValue = "Test Stripe Customer ID"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property StripeCustIDTest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StripeCustIDTest")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    ' Same manager gate as StripeCustID_Visible, checked before the Edit-mode
                    ' empty test.
                    If Not ParentCollection.IsZendevioManager Then Return False
                    If ViewMode = ViewModeEnum.Edit Then
                        If StripeCustIDTest = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StripeCustIDTest_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("StripeCustIDTest")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Test Stripe Customer ID"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "ForcePasswordReset Column"
    Public Property ForcePasswordReset As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return "(ForcePasswordReset Value)"
            ' With no model the flag reads False.
            If Me.ItemModel Is Nothing Then Return False

            Return ItemModel.ForcePasswordReset
        End Get
        Set(value As Boolean)
            ' The setter needs ItemModel, and the old flag is recorded as the text "True" or
            ' "False".
            Dim NV As String = ItemModel.ForcePasswordReset

            If ChangePropertyValue(ItemModel.ForcePasswordReset, value, "ForcePasswordReset") Then RaisePropertyChanged("ForcePasswordReset")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("ForcePasswordReset", NV)
        End Set
    End Property

    Public ReadOnly Property ForcePasswordReset_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ForcePasswordReset", FormattedValue) Then
                FormattedValue = "Force Password Reset"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ForcePasswordReset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ForcePasswordReset")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' No value test is applied under Empty, so the check box shows in every mode
                ' unless user code hides it.
                Case CheckVisibilityEnum.Empty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ForcePasswordReset_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("ForcePasswordReset")
            If ToolTipDsc = "" Then ToolTipDsc = "Force user to reset the password an next sign in"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "DOB Column"
    Public Property DOB As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return "(DOB Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.DOB
        End Get
        Set(value As Nullable(Of Date))
            ' Nothing is ignored, so the date of birth can be changed through this property but
            ' never cleared.
            If Not value.HasValue Then Return

            ' NV is the old date as text in the current culture, or "" when none was stored.
            Dim NV As String = ""
            If ItemModel.DOB.HasValue Then NV = ItemModel.DOB.Value

            If ChangePropertyValue(ItemModel.DOB, value, "DOB") Then RaisePropertyChanged("DOB")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("DOB", NV)
        End Set
    End Property

    Public ReadOnly Property DOB_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("DOB", FormattedValue) Then
                FormattedValue = "DOB"
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DOB")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Empty
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Edit mode hides the field when no date of birth is stored.
                        If Not DOB.HasValue Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DOB_ToolTip As String
        Get
            Dim ToolTipDsc = UserDefinedToolTip("DOB")
            If ToolTipDsc = "" Then ToolTipDsc = "Enter Date of Bith"
            Return ToolTipDsc
        End Get
    End Property
#End Region

#Region "Other Properties"
    ''' <summary>
    ''' Valid and ErrorDsc pass straight to the model. This class adds no modified marking and no
    ''' PropertyModified entry for them.
    ''' </summary>
    Public Property Valid As Boolean
        Get
            Return ItemModel.Valid
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(ItemModel.Valid, value) Then RaisePropertyChanged("Valid")
        End Set
    End Property

    Public Property ErrorDsc As String
        Get
            Return ItemModel.ErrorDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(ItemModel.ErrorDsc, value) Then RaisePropertyChanged("ErrorDsc")
        End Set
    End Property

    ''' <summary>
    ''' The sign-in address is the IssuerAssignedId of the first identity whose SignInType is
    ''' "emailAddress". With no identity list, or no such identity, it falls back to Email, and with
    ''' no model it is "".
    ''' </summary>
    Public Property EmailSignIn As String
        Get
            If ItemModel Is Nothing Then Return ""

            Dim Identity = ItemModel.Identities?.Where(Function(x) x.SignInType = "emailAddress").FirstOrDefault
            If Identity IsNot Nothing Then
                Return Identity.IssuerAssignedId
            Else
                Return ItemModel.Email
            End If
        End Get
        Set(value As String)
            If ItemModel.Identities Is Nothing Then
                ' With no identity list yet, a new list holding one emailAddress identity carrying
                ' the given value is created.
                ItemModel.Identities = New List(Of ZendevioIdentity) From {New ZendevioIdentity With {.SignInType = "emailAddress", .IssuerAssignedId = value}}
            End If
            ItemModel.MarkAsModified()
            ' Only the item's own Modified is set here, not the collection's.
            Modified = True
        End Set
    End Property

    Public Property Email As String
        Get
            If ItemModel IsNot Nothing Then Return ItemModel.Email
            Return ""
        End Get
        Set(value As String)
            ' Needs ItemModel. The model is marked modified and the item flagged on every call,
            ' changed or not.
            If ChangePropertyValue(ItemModel.Email, value) Then RaisePropertyChanged("Email")
            ItemModel.MarkAsModified()
            Modified = True
        End Set
    End Property

    ''' <summary>
    ''' Initials for the contact. When the display name contains @ and a surname exists, the given
    ''' name and surname are used instead, so GivenName "North" and Surname "Star" give "NS".
    ''' Otherwise the display name is used, so "blue sky" gives "BS".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If DisplayName Is Nothing Then Return ""
            ' VB's And evaluates both sides, and a Nothing Surname compares as equal to "", so
            ' Nothing counts as no surname.
            If DisplayName.IndexOf("@") >= 0 And Surname <> "" Then
                Return GetAbbreviation(GivenName & " " & Surname)
            Else
                Return GetAbbreviation(DisplayName)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The given name and surname replace the display name when it contains @ or is exactly
    ''' "unknown" and a surname exists. Otherwise the display name is shown as it is, and Nothing
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property DisplayNameHeading As String
        Get
            If DisplayName Is Nothing Then Return ""
            If (DisplayName.IndexOf("@") >= 0 Or DisplayName = "unknown") And Surname <> "" Then
                Return GivenName & " " & Surname
            Else
                Return DisplayName
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioIDStr As String
        Get
            ' The Guid in its default hyphenated text form, for bindings that need a string.
            Return ZendevioID.ToString
        End Get
    End Property

    ''' <summary>
    ''' Role names whose bit is set, comma-joined with no spaces and sorted by name, so role 5 gives
    ''' "Administrator,Translator". Key 0 never passes the filter, so "None" is never listed and a
    ''' role of 0 gives "".
    ''' </summary>
    Public ReadOnly Property ZendevioRoleDsc As String
        Get
            Dim RoleNames = Roles.Where(Function(r) (r.Key And ZendevioRole) <> 0).OrderBy(Function(r) r.Value).Select(Function(r) r.Value)
            Return String.Join(",", RoleNames)
        End Get
    End Property

    ''' <summary>
    ''' One check box per role bit. Each toggle goes through the ZendevioRole setter, so it marks
    ''' the model and collection modified just as editing the whole value does.
    ''' </summary>
    Public Property ZendevioRole_Administrator As Boolean
        Get
            ' Reads the bit worth 1.
            Return (ZendevioRole And 1) <> 0
        End Get
        Set(value As Boolean)
            If value Then
                ZendevioRole = ZendevioRole Or 1
            Else
                ' And Not 1 clears only that bit, so a role of 7 becomes 6 and the other bits stay
                ' as they were.
                ZendevioRole = ZendevioRole And Not 1
            End If
            ' Only this flag's own name is raised here. The inner ZendevioRole setter raises
            ' ZendevioRole and ZendevioRole_Formatted.
            RaisePropertyChanged("ZendevioRole_Administrator")
        End Set
    End Property

    Public Property ZendevioRole_Moderator As Boolean
        Get
            Return (ZendevioRole And 2) <> 0
        End Get
        Set(value As Boolean)
            If value Then
                ' Or 2 sets the Moderator bit, so a role of 1 becomes 3.
                ZendevioRole = ZendevioRole Or 2
            Else
                ZendevioRole = ZendevioRole And Not 2
            End If
            RaisePropertyChanged("ZendevioRole_Moderator")
        End Set
    End Property

    Public Property ZendevioRole_Translator As Boolean
        Get
            Return (ZendevioRole And 4) <> 0
        End Get
        Set(value As Boolean)
            If value Then
                ' Translator is the bit worth 4. Clearing it from 6 leaves 2, and setting it on 2
                ' gives 6.
                ZendevioRole = ZendevioRole Or 4
            Else
                ZendevioRole = ZendevioRole And Not 4
            End If
            RaisePropertyChanged("ZendevioRole_Translator")
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ZendevioRoleDsc applied to Languages. The result is sorted by name, so value 9
    ''' (1 Spanish plus 8 Chinese) gives "Chinese,Spanish". ZendevioLanguage_Formatted lists the
    ''' same value as "Spanish And Chinese", in the order its checks are written.
    ''' </summary>
    Public ReadOnly Property ZendevioLanguageDsc As String
        Get
            Dim LanguageNames = Languages.Where(Function(l) (l.Key And ZendevioLanguage) <> 0).OrderBy(Function(l) l.Value).Select(Function(l) l.Value)
            Return String.Join(",", LanguageNames)
        End Get
    End Property

    ''' <summary>
    ''' Each key is a single bit of the ZendevioLanguage value, with 0 standing for "None". A new
    ''' dictionary is built on every read. Keys must stay distinct powers of two for the bitwise
    ''' filter in ZendevioLanguageDsc to pick out single languages.
    ''' </summary>
    Public ReadOnly Property Languages As Dictionary(Of Integer, String)
        Get
            Return New Dictionary(Of Integer, String) From {{0, "None"}, {1, "Spanish"}, {1024, "Italian"}, {128, "Finnish"}, {16, "Danish"}, {16384, "Russian"}, {2, "French"}, {2048, "Japanese"}, {256, "Hindi"}, {32, "Dutch"}, {32768, "Swedish"}, {4, "German"}, {4096, "Norwegian"}, {512, "Icelandic"}, {64, "Estonian"}, {65536, "Welsh"}, {8, "Chinese"}, {8192, "Punjabi"}}
        End Get
    End Property

    ''' <summary>
    ''' Bit keys for ZendevioRole, matching the Administrator, Moderator and Translator flag
    ''' properties below (1, 2 and 4). The Organisation bit, 8192, which ZendevioRole_Formatted
    ''' shows, has no entry here.
    ''' </summary>
    Public ReadOnly Property Roles As Dictionary(Of Integer, String)
        Get
            Return New Dictionary(Of Integer, String) From {{0, "None"}, {1, "Administrator"}, {2, "Moderator"}, {4, "Translator"}}
        End Get
    End Property

    Public Property Thumbnail As Byte()
        Get
            Return m_Thumbnail
        End Get
        Set(value As Byte())
            ' On a change the bytes stay in this view model only. The item and collection are
            ' flagged, and NewThumbnail tells the next BeforeUpdateUserCodeAsync to upload them.
            ' This line needs ParentCollection.
            If ChangePropertyValue(m_Thumbnail, value) Then
                RaisePropertyChanged("Thumbnail")
                ParentCollection.Modified = True
                Modified = True
                NewThumbnail = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by the Thumbnail setter and cleared only after a successful upload in
    ''' BeforeUpdateUserCodeAsync, so a failed upload is retried on the next save.
    ''' </summary>
    Public Property NewThumbnail As Boolean = False

    ''' <summary>
    ''' Held in this view model only. A change flags the collection but not the item's own Modified,
    ''' and no other member of this class reads the value.
    ''' </summary>
    Public Property NewSignInEmail As String
        Get
            Return m_NewSignInEmail
        End Get
        Set(value As String)
            If ChangePropertyValue(m_NewSignInEmail, value) Then
                RaisePropertyChanged("NewSignInEmail")
                ParentCollection.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode returns a sample, and with no model the getter gives Nothing. The setter ignores
    ''' Nothing and needs ItemModel.
    ''' </summary>
    Public Property acs_user_id As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(acs_user_id Value)"
            If Me.ItemModel Is Nothing Then Return Nothing

            Return ItemModel.acs_user_id
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            Dim NV As String = ItemModel.acs_user_id

            If ChangePropertyValue(ItemModel.acs_user_id, value, "acs_user_id") Then RaisePropertyChanged("acs_user_id")

            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("acs_user_id", NV)

            ' Same auto-fill as in Surname, with acs_user_id as the second part, so GivenName
            ' "North" and acs_user_id "x1" give "North x1". The result always contains a space, so
            ' it fills only while DisplayName is still empty.
            If DisplayName = "" Then
                DisplayName = GivenName & " " & acs_user_id
                RaisePropertyChanged("DisplayName")
            End If
        End Set
    End Property
#End Region

#End Region


End Class
