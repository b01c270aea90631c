' Wraps one Translation_SelectByLanguageCodeModel row as a bindable list item. Each column of the
' row is exposed as a property, with _Label, _Visible and _ToolTip companions, plus _Formatted and
' _IsChecked companions on the nullable date and ID. Getters read straight from ItemModel, or
' return fixed placeholders when Bootstrapper.IsDesignMode is set. Setters push the value through
' ChangePropertyValue, raise change notifications, mark the model, the item and (when attached)
' the parent collection as modified, and record the prior value with PropertyModified. The
' constructor must assign ParentListCollection before anything reads ParentCollection, because
' that property is only a cast of the base field.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ModelList
Imports Tortenix.Xperios.Models.SelectModelList
Imports Tortenix.Xperios.Models.SelectModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.Models.SelectModels
Imports Tortenix.Xperios.Shared.Models.SelectModelLists
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices


''' <summary>
''' One item in a Translation_SelectByLanguageCodeViewModelCollection. Each companion property first
''' asks a user hook from the base class (UserGetLabelDsc, UserCodeCheckVisibility,
''' UserDefinedToolTip, UserGetFormattedValue) and only falls back to built-in text or rules when
''' the hook supplies nothing.
''' </summary>
Public Class Translation_SelectByLanguageCodeViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing in design mode, because the
    ''' constructor never assigns the base field there. The CType fails if the base field holds a
    ''' collection of another type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As Translation_SelectByLanguageCodeViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, Translation_SelectByLanguageCodeViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, which is the single backing store that every column property
    ''' below reads and writes. This setter only swaps the row and raises no notifications of its
    ''' own, so bound columns refresh only if ItemModelBase's setter does that.
    ''' </summary>
    Public Shadows Property ItemModel As Translation_SelectByLanguageCodeModel
        Get
            Return CType(MyBase.ItemModelBase, Translation_SelectByLanguageCodeModel)
        End Get
        Set(value As Translation_SelectByLanguageCodeModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "ConfirmedDate"

    ''' <summary>
    ''' Display text for the date. A user formatter wins. Otherwise the date is written as a
    ''' two-digit day, abbreviated month name and two-digit year, in the current UI culture, and an
    ''' empty string is returned when there is no date.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Formatted As String
        Get
            Dim Temp As String = ""

            ' When the user hook reports that it handled the value, whatever it left in Temp is
            ' returned as is, including an empty string.
            If Not UserGetFormattedValue("ConfirmedDate", Temp) Then

                If Me.ConfirmedDate IsNot Nothing Then
                    ' The culture is passed explicitly, so month abbreviations follow the UI
                    ' language rather than the thread's formatting culture.
                    Temp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ConfirmedDate)
                End If
            End If

            Return Temp
        End Get
    End Property

    <VSEditor("tblTranslationLanguage", "ConfirmedDate")>
    Public Property ConfirmedDate As Date?
        Get

            ' Gives the designer a fixed, non-null date so that formatted and visibility bindings
            ' have something to show.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' With no row loaded the property reads as Nothing, exactly like a row whose date is
            ' unset, so callers cannot tell the two apart.
            If ItemModel IsNot Nothing Then

                If ItemModel.ConfirmedDate IsNot Nothing Then
                    Return ItemModel.ConfirmedDate
                Else
                    Return Nothing
                End If
            End If

            Return Nothing

        End Get
        Set(value As Date?)

            ' With no row loaded the assignment is silently dropped. No notification, modified
            ' flag or history entry is produced.
            If ItemModel IsNot Nothing Then

                ' Captured before ChangePropertyValue writes to the model, so PropertyModified
                ' receives the value as it was before this assignment.
                Dim OldValue As Date? = ItemModel.ConfirmedDate

                ' Notifications are raised only when ChangePropertyValue reports a change.
                ' _Formatted and _Visible are refreshed too, because both are computed from this
                ' date.
                If ChangePropertyValue(ItemModel.ConfirmedDate, value, "ConfirmedDate") Then
                    RaisePropertyChanged("ConfirmedDate")
                    RaisePropertyChanged("ConfirmedDate_Formatted")
                    RaisePropertyChanged("ConfirmedDate_Visible")
                End If

                ' These steps run whether or not the value changed. Assigning the same date again
                ' still marks the row, the item and, if attached, the collection as modified, and
                ' still records a history entry.
                ItemModel.MarkAsModified()

                ' Only attached items flag the collection. An item built with Attach = False keeps
                ' its changes to itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("ConfirmedDate", OldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' The label text comes from a user override if there is one. Otherwise it is looked up through
    ''' XperiosLanguage under the column key, with the English text as the default.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Label As String
        Get
            Dim Temp As String = ""

            If Not UserGetLabelDsc("ConfirmedDate", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")

            End If

            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of the nullable date. Unticking clears the date. Ticking stamps today's date
    ''' with the time stripped, and because this happens unconditionally, ticking an already-checked
    ''' box replaces the stored date with today.
    ''' </summary>
    Public Property ConfirmedDate_IsChecked As Boolean
        Get
            Return (Me.ConfirmedDate IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            Dim OldDate As Date? = Me.ConfirmedDate

            ' The old checked state is taken from the date before either branch changes it, so the
            ' history entry reflects the prior state.
            OldValue = (OldDate IsNot Nothing)

            If value = False Then
                OldDate = Nothing
                ' Clearing goes through the ConfirmedDate setter rather than the model, so
                ' notifications, modified flags and history for the date itself are all raised as
                ' well.
                Me.ConfirmedDate = OldDate
            Else
                Me.ConfirmedDate = Date.Now.Date()
            End If

            ' Raised on every call, even when the checked state did not change, and
            ' PropertyModified is recorded each time too.
            RaisePropertyChanged("ConfirmedDate_IsChecked")
            RaisePropertyChanged("ConfirmedDate_Visible")

            PropertyModified("ConfirmedDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility rules. Hidden gives False and Visible gives True. ViewModeCheck hides the field
    ''' only in View mode when there is no date, and shows it in every other mode. Any other value
    ''' from the hook hides the field.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ConfirmedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.ConfirmedDate Is Nothing Then
                            Return False
                        End If

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' When the user hook returns Nothing or an empty string, VB's string equality treats both as
    ''' "", so the fixed English prompt is used instead.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_ToolTip As String
        Get

            Dim Temp As String = Me.UserDefinedToolTip("ConfirmedDate")

            If Temp = "" Then
                Temp = "Enter ConfirmedDate"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "ConfirmedZendevioID"

    ''' <summary>
    ''' Nullable ID with the same read and write path as ConfirmedDate. In design mode a fixed
    ''' placeholder GUID is returned instead of model data.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "ConfirmedZendevioID")>
    Public Property ConfirmedZendevioID As Guid?
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then

                If ItemModel.ConfirmedZendevioID IsNot Nothing Then
                    Return ItemModel.ConfirmedZendevioID
                Else
                    Return Nothing
                End If
            End If

            Return Nothing

        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then

                ' The old ID is kept so PropertyModified can record what it replaced.
                Dim OldValue As Guid? = ItemModel.ConfirmedZendevioID

                ' Only the ID and its visibility are refreshed here, since this column has no
                ' formatted companion.
                If ChangePropertyValue(ItemModel.ConfirmedZendevioID, value, "ConfirmedZendevioID") Then
                    RaisePropertyChanged("ConfirmedZendevioID")
                    RaisePropertyChanged("ConfirmedZendevioID_Visible")
                End If

                ' As with the date, these run even when the value is unchanged, so re-assigning
                ' the same ID still flags the row and collection as modified.
                ItemModel.MarkAsModified()

                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("ConfirmedZendevioID", OldValue, True)


            End If
        End Set
    End Property

    Public ReadOnly Property ConfirmedZendevioID_Label As String
        Get
            Dim Temp As String = ""

            ' A user label overrides the language lookup, which defaults to the spaced English
            ' name.
            If Not UserGetLabelDsc("ConfirmedZendevioID", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("ConfirmedZendevioID", "Confirmed Zendevio ID")

            End If

            Return Temp
        End Get
    End Property

    Public Property ConfirmedZendevioID_IsChecked As Boolean
        Get
            ' Checked means an ID is present, derived from ConfirmedZendevioID.
            Return (Me.ConfirmedZendevioID IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' Unlike the date checkbox, ticking never generates a value. It keeps whatever ID is
            ' already stored.
            Dim OldValue As Boolean
            Dim OldGuid As Guid? = Me.ConfirmedZendevioID

            OldValue = (OldGuid IsNot Nothing)

            If value = False Then
                OldGuid = Nothing
                ' Unticking clears the ID through the property setter, so the model, the modified
                ' flags and the history entry for the ID are all updated.
                Me.ConfirmedZendevioID = OldGuid
            Else
                ' Ticking keeps the confirmed ID; only an empty box stays empty.
                If Not Me.ConfirmedZendevioID.HasValue Then
                    OldGuid = Nothing
                    Me.ConfirmedZendevioID = OldGuid
                End If
            End If

            ' Notifications and a history entry for the checked state are produced on every
            ' assignment, whether or not anything changed.
            RaisePropertyChanged("ConfirmedZendevioID_IsChecked")
            RaisePropertyChanged("ConfirmedZendevioID_Visible")

            PropertyModified("ConfirmedZendevioID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The same rules as ConfirmedDate_Visible, with the presence of an ID as the View-mode test.
    ''' </summary>
    Public ReadOnly Property ConfirmedZendevioID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ConfirmedZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.ConfirmedZendevioID Is Nothing Then
                            Return False
                        End If

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property ConfirmedZendevioID_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("ConfirmedZendevioID")

            If Temp = "" Then
                Temp = "Enter ConfirmedZendevioID"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "Source"

    ''' <summary>
    ''' The editor attribute caps this column at one character. The getter passes the model's string
    ''' through unchanged, so it may be Nothing.
    ''' </summary>
    <VSEditor("tblTranslation", "Source", MaxLength:=1)>
    Public Property Source As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Source Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Source
            End If

            Return Nothing

        End Get
        Set(value As String)

            ' A Nothing assignment is ignored entirely. The column can be emptied only by
            ' assigning "", never reset to Nothing through this property.
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then

                    Dim OldValue As String = ItemModel.Source

                    ' Only Source itself is notified. Source_Visible, which depends on it, is not
                    ' refreshed here.
                    If ChangePropertyValue(ItemModel.Source, value, "Source") Then
                        RaisePropertyChanged("Source")
                    End If

                    ' Runs even when ChangePropertyValue found no difference, so the item and
                    ' collection are marked modified on any non-null assignment.
                    ItemModel.MarkAsModified()

                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("Source", OldValue, True)


                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Source_Label As String
        Get
            Dim Temp As String = ""

            ' A user label wins over the language lookup, which defaults to "Source".
            If Not UserGetLabelDsc("Source", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("Source", "Source")

            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property Source_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Source")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' VB string equality makes Nothing equal to "", so in View mode the field
                        ' is hidden both when the column is empty and when no row is loaded.
                        If Me.Source = "" Then
                            Return False
                        End If

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property Source_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("Source")

            If Temp = "" Then
                Temp = "Enter Source"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "Translation"

    ''' <summary>
    ''' Non-nullable GUID column. With no row loaded, Nothing converts to the default Guid value
    ''' rather than a null, so callers always receive some GUID.
    ''' </summary>
    <VSEditor("tblTranslation", "Translation")>
    Public Property Translation As Guid
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Translation
            End If

            Return Nothing

        End Get
        Set(value As Guid)

            ' Because Guid is a value type, there is no null guard on the incoming value, only on
            ' the row.
            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.Translation

                ' Only Translation itself is notified on a real change. The modified flags and
                ' history that follow are set on every assignment.
                If ChangePropertyValue(ItemModel.Translation, value, "Translation") Then
                    RaisePropertyChanged("Translation")
                End If

                ItemModel.MarkAsModified()

                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("Translation", OldValue, True)


            End If
        End Set
    End Property

    ''' <summary>
    ''' A user label wins over the language lookup, which defaults to "Translation".
    ''' </summary>
    Public ReadOnly Property Translation_Label As String
        Get
            Dim Temp As String = ""

            If Not UserGetLabelDsc("Translation", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("Translation", "Translation")

            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property Translation_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Translation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    ' Both branches return True, so under ViewModeCheck this field shows in every
                    ' mode, and only the Hidden answer or an unknown value from the hook hides it.
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Edit Then

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property Translation_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("Translation")

            If Temp = "" Then
                Temp = "Enter Translation"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "TranslationDsc"

    ''' <summary>
    ''' The editor attribute caps this text at 2000 characters. In design mode a readable
    ''' placeholder is returned so layouts can be checked.
    ''' </summary>
    <VSEditor("tblTranslation", "TranslationDsc", MaxLength:=2000)>
    Public Property TranslationDsc As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TranslationDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TranslationDsc
            End If

            Return Nothing

        End Get
        Set(value As String)

            ' Nothing is ignored, as for Source, so clearing the text requires assigning "".
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then

                    Dim OldValue As String = ItemModel.TranslationDsc

                    ' Only TranslationDsc is notified. TranslationDsc_Visible, which tests this
                    ' value in View mode, is not refreshed here.
                    If ChangePropertyValue(ItemModel.TranslationDsc, value, "TranslationDsc") Then
                        RaisePropertyChanged("TranslationDsc")
                    End If

                    ItemModel.MarkAsModified()

                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("TranslationDsc", OldValue, True)


                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationDsc_Label As String
        Get
            Dim Temp As String = ""

            ' The default label text is "Translation", the same default as the Translation column,
            ' so the two read alike unless a language string or user label differs.
            If Not UserGetLabelDsc("TranslationDsc", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("TranslationDsc", "Translation")

            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property TranslationDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TranslationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' An empty or missing description hides the field in View mode, because VB
                        ' treats Nothing and "" as equal.
                        If Me.TranslationDsc = "" Then
                            Return False
                        End If

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property TranslationDsc_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("TranslationDsc")

            If Temp = "" Then
                Temp = "Enter TranslationDsc"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "TranslationKey"

    ''' <summary>
    ''' The editor attribute caps the key at 255 characters. The getter returns the model's value as
    ''' is.
    ''' </summary>
    <VSEditor("tblTranslation", "TranslationKey", MaxLength:=255)>
    Public Property TranslationKey As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TranslationKey Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TranslationKey
            End If

            Return Nothing

        End Get
        Set(value As String)

            ' Nothing is ignored, so the key can be blanked only with "".
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then

                    Dim OldValue As String = ItemModel.TranslationKey

                    ' Only TranslationKey is notified on a real change. The modified flags and
                    ' history that follow run on every non-null assignment.
                    If ChangePropertyValue(ItemModel.TranslationKey, value, "TranslationKey") Then
                        RaisePropertyChanged("TranslationKey")
                    End If

                    ItemModel.MarkAsModified()

                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("TranslationKey", OldValue, True)


                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationKey_Label As String
        Get
            Dim Temp As String = ""

            ' A user label wins over the language lookup, which defaults to "Translation Key".
            If Not UserGetLabelDsc("TranslationKey", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("TranslationKey", "Translation Key")

            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property TranslationKey_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TranslationKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' In View mode the field is hidden when the key is empty, missing, or no
                        ' row is loaded.
                        If Me.TranslationKey = "" Then
                            Return False
                        End If

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property TranslationKey_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("TranslationKey")

            If Temp = "" Then
                Temp = "Enter TranslationKey"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "TranslationLanguage"

    ''' <summary>
    ''' Non-nullable GUID taken from the language table per the attribute. It follows the same path
    ''' as Translation, including the default Guid when no row is loaded.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "TranslationLanguage")>
    Public Property TranslationLanguage As Guid
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TranslationLanguage
            End If

            Return Nothing

        End Get
        Set(value As Guid)

            ' There is no value guard because the type cannot be null. Only a missing row drops
            ' the assignment.
            If ItemModel IsNot Nothing Then

                Dim OldValue As Guid = ItemModel.TranslationLanguage

                ' Change notification is limited to this property, and the modified bookkeeping
                ' below runs regardless of whether the value changed.
                If ChangePropertyValue(ItemModel.TranslationLanguage, value, "TranslationLanguage") Then
                    RaisePropertyChanged("TranslationLanguage")
                End If

                ItemModel.MarkAsModified()

                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("TranslationLanguage", OldValue, True)


            End If
        End Set
    End Property

    Public ReadOnly Property TranslationLanguage_Label As String
        Get
            Dim Temp As String = ""

            ' A user label wins over the language lookup, which defaults to "Translation
            ' Language".
            If Not UserGetLabelDsc("TranslationLanguage", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("TranslationLanguage", "Translation Language")

            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property TranslationLanguage_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TranslationLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    ' As with Translation_Visible, both branches give True, so ViewModeCheck never
                    ' hides this field.
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Edit Then

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property TranslationLanguage_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("TranslationLanguage")

            If Temp = "" Then
                Temp = "Enter TranslationLanguage"
            End If

            Return Temp

        End Get
    End Property

#End Region

#Region "TranslationLanguageDsc"

    ''' <summary>
    ''' The editor attribute caps this text at 1000 characters. The getter passes the model string
    ''' through, possibly Nothing.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "TranslationLanguageDsc", MaxLength:=1000)>
    Public Property TranslationLanguageDsc As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TranslationLanguageDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.TranslationLanguageDsc
            End If

            Return Nothing

        End Get
        Set(value As String)

            ' A Nothing assignment is ignored, so the description can be cleared only with "".
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then

                    Dim OldValue As String = ItemModel.TranslationLanguageDsc

                    ' Only this property is notified. Its _Visible companion, which depends on the
                    ' text in View mode, is not refreshed here.
                    If ChangePropertyValue(ItemModel.TranslationLanguageDsc, value, "TranslationLanguageDsc") Then
                        RaisePropertyChanged("TranslationLanguageDsc")
                    End If

                    ItemModel.MarkAsModified()

                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("TranslationLanguageDsc", OldValue, True)


                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TranslationLanguageDsc_Label As String
        Get
            Dim Temp As String = ""

            ' The default label is "Translation Language", identical to the TranslationLanguage
            ' column's default, unless a language string or user label differs.
            If Not UserGetLabelDsc("TranslationLanguageDsc", Temp) Then

                Temp = XperiosLanguage.GetLanguageString("TranslationLanguageDsc", "Translation Language")

            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property TranslationLanguageDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TranslationLanguageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ViewModeCheck

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' In View mode the field is hidden when the description is empty or
                        ' missing.
                        If Me.TranslationLanguageDsc = "" Then
                            Return False
                        End If

                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public ReadOnly Property TranslationLanguageDsc_ToolTip As String
        Get

            ' Falls back to the fixed English prompt when no user tooltip is defined.
            Dim Temp As String = Me.UserDefinedToolTip("TranslationLanguageDsc")

            If Temp = "" Then
                Temp = "Enter TranslationLanguageDsc"
            End If

            Return Temp

        End Get
    End Property

#End Region

    ''' <summary>
    ''' The item has no updateable parent of its own and borrows its collection's. The result is
    ''' Nothing when there is no collection, as in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the collection as well. The null-conditional operator yields Nothing when
    ''' ParentCollection is unset.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel

        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get


    End Property

    ''' <summary>
    ''' Wires the item to its collection, then initialises it. ParentListCollection is assigned
    ''' before Attached and the list insertion, because ParentCollection is only a cast of that base
    ''' field.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Translation_SelectByLanguageCodeViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode no collection is stored and Attached is left at its default, so setters
        ' never touch a collection and the parent properties return Nothing.
        If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then

            MyBase.ParentListCollection = ParentCollection

            Me.Attached = Attach

            If Attach Then
                ' Attach = True puts the item into the collection's VmList right away. With False,
                ' the item knows its collection but is not listed and does not flag the collection
                ' when edited.
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If

        ' Set before InitialiseViewModel and DefineMenuToolBar run, so both already see the item
        ' type text.
        Me.ItemTypeDsc = "Translation_SelectByLanguageCodes"

        Me.InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Design-time sample instance. It is built with a throwaway collection and an empty model, so
    ''' the getters' design-mode placeholders supply everything the designer displays.
    ''' </summary>
    Public Shared ReadOnly Property Translation_SelectByLanguageCodeViewModel_DesignMode As Translation_SelectByLanguageCodeViewModel
        Get
            ' Attach is True, but in design mode the constructor skips the wiring, so the new
            ' collection is never linked to this item.
            Dim VM As New Translation_SelectByLanguageCodeViewModel(New Translation_SelectByLanguageCodeViewModelCollection(), True)
            Dim BM As New Translation_SelectByLanguageCodeModel()
            VM.ItemModelBase = BM
            Return VM
        End Get
    End Property

End Class
