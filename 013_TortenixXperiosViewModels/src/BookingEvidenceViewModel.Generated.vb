' Wraps one BookingEvidenceModel, held in the base class's ItemModelBase, as a list item and
' exposes each column as a bindable property with _Label, _Visible and _ToolTip companions, plus
' _Formatted text for the date. Every setter runs the same sequence: skip when no model is loaded,
' capture the old value, apply it through ChangePropertyValue, notify, mark the model, the
' attached parent collection and this item modified, then call PropertyModified. Labels, tooltips
' and the date text ask user-code hooks first and fall back to XperiosLanguage strings or a
' default format. Visibility asks UserCodeCheckVisibility first, then hides some empty fields in
' View mode.
#Region " -- Imports --"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SFDataProxy = Tortenix.Xperios.DataProxy
#End Region
#Region " -- Partial Class Definition --"

Partial Public Class BookingEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Typed view of the list this item belongs to. CType returns Nothing when there is no parent
    ''' and throws InvalidCastException when the parent is a different collection type, so the
    ''' setters below read it only inside their Attached check.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As BookingEvidenceViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, BookingEvidenceViewModelCollection)
        End Get
    End Property


    ''' <summary>
    ''' Hides the base member with a typed view of the same storage, so reading and writing here
    ''' always go through ItemModelBase.
    ''' </summary>
    Public Shadows Property ItemModel() As BookingEvidenceModel
        Get
            ' The stored base model is cast on every read; if ItemModelBase holds a model of
            ' another type the cast throws rather than returning Nothing.
            Return CType(MyBase.ItemModelBase, BookingEvidenceModel)
        End Get
        Set(value As BookingEvidenceModel)
            ' Assigning Nothing here unloads the item: getters then return defaults and every
            ' setter below becomes a no-op.
            MyBase.ItemModelBase = value

        End Set
    End Property

#Region " - BookingEvidence "

    ''' <summary>
    ''' The attribute ties this property to the BookingEvidence column of tblBookingEvidence; the
    ''' string properties below also pass a MaxLength, which the setters themselves do not enforce.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "BookingEvidence")>
    Public Property BookingEvidence() As System.Guid
        Get
            ' The design-mode check comes first, so a designer gets a fixed placeholder even when
            ' no model exists.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model loaded, VB converts Nothing to the Guid default instead of raising
            ' an error.
            If ItemModel Is Nothing Then Return Nothing
            ' The value is read straight from the model on each get; nothing is cached in the view
            ' model.
            Return ItemModel.BookingEvidence
        End Get
        Set(ByVal value As System.Guid)
            ' Assignments made before a model is loaded are dropped silently: no notification, no
            ' modified flags and no PropertyModified call.
            If ItemModel Is Nothing Then Exit Property

            ' The value is captured before ChangePropertyValue so PropertyModified gets the
            ' prior value, not the new one.
            Dim originalvalue As System.Guid = ItemModel.BookingEvidence

            ' The change notification is raised only when ChangePropertyValue reports a
            ' change.
            If ChangePropertyValue(Of System.Guid)(ItemModel.BookingEvidence, value, "BookingEvidence") Then
                RaisePropertyChanged("BookingEvidence")

            End If

            ' The item, the parent list and this view model are marked modified on every
            ' assignment, even when the value is unchanged.
            ItemModel.MarkAsModified()
            ' A detached item does not mark the parent collection, so its edits do not make
            ' the list look changed.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            ' The view model's own Modified flag is set whether or not the item is attached.
            Modified = True

            ' Runs after the model has been updated, with the prior value, and also runs when
            ' the value did not change.
            PropertyModified(Of System.Guid)("BookingEvidence", originalvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' The label is resolved on every read, so nothing here caches the text between calls.
    ''' </summary>
    Public ReadOnly Property BookingEvidence_Label() As String
        Get
            ' Initialised so the result is never unassigned; when the hook returns False the
            ' language lookup overwrites it anyway.
            Dim output As String = ""
            ' UserGetLabelDsc returns True when user code has filled output. Otherwise the
            ' language string for this key is used, with the English text as its default.
            If Not UserGetLabelDsc("BookingEvidence", output) Then output = XperiosLanguage.GetLanguageString("BookingEvidence", "Booking Evidence")
            Return output
        End Get

    End Property

    ''' <summary>
    ''' Visibility is recomputed from UserCodeCheckVisibility and ViewMode on every read; the
    ''' setters raise no notification for any _Visible property, so bindings refresh it only when
    ''' something else notifies them.
    ''' </summary>
    Public ReadOnly Property BookingEvidence_Visible() As Boolean
        Get
            ' A user-code rule of Hide or Show overrides the defaults. Any value not handled
            ' below hides the field.
            Select Case UserCodeCheckVisibility("BookingEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' This field has no empty-value rule, so it shows in every view mode when no
                ' rule is set.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                    End If
                    ' Reached in every view mode, including View, because the ViewMode test above
                    ' has an empty body.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property BookingEvidence_ToolTip() As String
        Get
            Dim output As String
            ' User code gets the first chance to supply a tooltip, keyed by the property name.
            output = UserDefinedToolTip("BookingEvidence")
            ' In VB, Nothing = "" is True, so a null tooltip from user code also falls back to
            ' the language string.
            If output = "" Then output = XperiosLanguage.GetLanguageString("BookingEvidence_ToolTip", "Enter Booking Evidence")
            Return output
        End Get

    End Property

#End Region

#Region " - BookingEvidenceDsc "

    ''' <summary>
    ''' Length 255 is declared only on the attribute; a longer string passed to the setter is still
    ''' handed to ChangePropertyValue unchanged.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "BookingEvidenceDsc", MaxLength:=255)>
    Public Property BookingEvidenceDsc() As String
        Get
            ' Design mode returns a placeholder that names the property instead of reading the
            ' model.
            If Bootstrapper.IsDesignMode Then Return "(BookingEvidenceDsc Value)"
            ' Unlike the setter, the getter can yield Nothing, so callers must handle a null
            ' description when no model is loaded.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.BookingEvidenceDsc
        End Get
        Set(ByVal value As String)
            ' A null string is ignored instead of stored, so this property can never clear the
            ' field to Nothing. An empty string is still accepted.
            If value Is Nothing Then Exit Property
            ' The null-value check runs before the model check, and both exits leave every flag
            ' untouched.
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As String = ItemModel.BookingEvidenceDsc

            ' ChangePropertyValue receives the model property, the new value and the field name;
            ' its Boolean result alone decides whether bindings hear about the change.
            If ChangePropertyValue(Of String)(ItemModel.BookingEvidenceDsc, value, "BookingEvidenceDsc") Then
                RaisePropertyChanged("BookingEvidenceDsc")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            ' PropertyModified always runs last, so any handler it reaches sees the model already
            ' updated and all modified flags already set.
            PropertyModified(Of String)("BookingEvidenceDsc", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property BookingEvidenceDsc_Label() As String
        Get
            Dim output As String = ""
            ' The default caption is the same English text the BookingEvidence field uses, so both
            ' fields show the same label unless the language strings or user code separate them.
            If Not UserGetLabelDsc("BookingEvidenceDsc", output) Then output = XperiosLanguage.GetLanguageString("BookingEvidenceDsc", "Booking Evidence")
            Return output
        End Get

    End Property

    ''' <summary>
    ''' Example: with no user rule, ViewMode View and an empty BookingEvidenceDsc, the result is
    ''' False; the same empty value in any other mode gives True; a user rule of Show gives True
    ''' whatever the value.
    ''' </summary>
    Public ReadOnly Property BookingEvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user rule, the result depends on ViewMode and on the current
                ' description text.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                        ' In View mode an empty description is hidden. VB treats Nothing as
                        ' equal to "", so a null value is hidden too. In edit modes the field
                        ' always shows so it can be filled in.
                        If BookingEvidenceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Reached only outside View mode, since the View branch always returns above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property BookingEvidenceDsc_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("BookingEvidenceDsc")
            ' The default tooltip text also matches the one used by the BookingEvidence field.
            If output = "" Then output = XperiosLanguage.GetLanguageString("BookingEvidenceDsc_ToolTip", "Enter Booking Evidence")
            Return output
        End Get

    End Property

#End Region

#Region " - BookingLineID "

    ''' <summary>
    ''' Same pattern as BookingEvidence, except that the setter raises one extra notification.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "BookingLineID")>
    Public Property BookingLineID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.BookingLineID
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As System.Guid = ItemModel.BookingLineID

            ' Both notifications fire only on a real change, so assigning the same ID again does
            ' not refresh the lookup binding.
            If ChangePropertyValue(Of System.Guid)(ItemModel.BookingLineID, value, "BookingLineID") Then
                RaisePropertyChanged("BookingLineID")
                ' Also notifies the BookingLineID_BookingLineIDLK binding so it refreshes when
                ' the ID changes.
                RaisePropertyChanged("BookingLineID_BookingLineIDLK")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of System.Guid)("BookingLineID", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property BookingLineID_Label() As String
        Get
            Dim output As String = ""
            ' Label and tooltip keys follow the scheme used by every field here: the property
            ' name, and the property name plus _ToolTip.
            If Not UserGetLabelDsc("BookingLineID", output) Then output = XperiosLanguage.GetLanguageString("BookingLineID", "Booking Line ID")
            Return output
        End Get

    End Property

    Public ReadOnly Property BookingLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                    End If
                    ' The ViewMode test is empty, so a default Guid still shows in View mode,
                    ' unlike DateEvidenceProvided, which hides its default value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property BookingLineID_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("BookingLineID")
            If output = "" Then output = XperiosLanguage.GetLanguageString("BookingLineID_ToolTip", "Enter Booking Line ID")
            Return output
        End Get

    End Property

#End Region

#Region " - DateEvidenceProvided "
    ''' <summary>
    ''' Display text computed on each get; bindings learn of changes through the extra notification
    ''' raised by the DateEvidenceProvided setter.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Formatted() As String
        Get

            Dim output As String = ""
            ' UserGetFormattedValue returns True when user code has written output, and the
            ' default format is then skipped.
            If Not Me.UserGetFormattedValue("DateEvidenceProvided", output) Then
                ' Used only when user code supplies no formatting. The pattern gives a
                ' two-digit day, a month abbreviation from the current UI culture and a
                ' two-digit year. The UI culture is used, not CurrentCulture.
                output = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)

            End If
            ' With no model loaded the date is DateTime.MinValue, and it is formatted like any
            ' other date instead of coming back blank.
            Return output

        End Get

    End Property

    ''' <summary>
    ''' Holds a full DateTime; the default display format drops the time of day, so two values on
    ''' the same day look identical in _Formatted.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided() As System.DateTime
        Get
            ' Design mode returns a fixed placeholder date, parsed by CDate under the current
            ' culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no model loaded, this returns DateTime.MinValue.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DateEvidenceProvided
        End Get
        Set(ByVal value As System.DateTime)
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As System.DateTime = ItemModel.DateEvidenceProvided

            ' Only a real change notifies both the raw value and its formatted text; an unchanged
            ' date refreshes neither.
            If ChangePropertyValue(Of System.DateTime)(ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") Then
                RaisePropertyChanged("DateEvidenceProvided")
                ' The formatted text is derived from this value, so its binding must be
                ' notified too.
                RaisePropertyChanged("DateEvidenceProvided_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of System.DateTime)("DateEvidenceProvided", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label() As String
        Get
            Dim output As String = ""
            If Not UserGetLabelDsc("DateEvidenceProvided", output) Then output = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            Return output
        End Get

    End Property

    ''' <summary>
    ''' Example: with no user rule and ViewMode View, a model-less or never-set date of
    ''' DateTime.MinValue gives False, while any other date gives True; in edit modes the date
    ''' always shows so it can be entered.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                        ' A date equal to DateTime.MinValue counts as not provided and is
                        ' hidden in View mode.
                        If DateEvidenceProvided = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Reached only outside View mode, since the View branch always returns above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property DateEvidenceProvided_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("DateEvidenceProvided")
            If output = "" Then output = XperiosLanguage.GetLanguageString("DateEvidenceProvided_ToolTip", "Enter Date Evidence Provided")
            Return output
        End Get

    End Property

#End Region

#Region " - EvidenceRelatesTo "

    ''' <summary>
    ''' Stored as a single Byte, so any value must fall within 0 through 255.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "EvidenceRelatesTo")>
    Public Property EvidenceRelatesTo() As System.Byte
        Get
            ' Design mode returns 1 as its placeholder, which differs from the no-model default of
            ' 0.
            If Bootstrapper.IsDesignMode Then Return CType(1, Byte)
            ' With no model loaded, this returns 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.EvidenceRelatesTo
        End Get
        Set(ByVal value As System.Byte)
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As System.Byte = ItemModel.EvidenceRelatesTo

            If ChangePropertyValue(Of System.Byte)(ItemModel.EvidenceRelatesTo, value, "EvidenceRelatesTo") Then
                RaisePropertyChanged("EvidenceRelatesTo")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            ' A Byte goes through the same generic PropertyModified as strings, Guids and dates,
            ' typed by its Of clause.
            PropertyModified(Of System.Byte)("EvidenceRelatesTo", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property EvidenceRelatesTo_Label() As String
        Get
            Dim output As String = ""
            If Not UserGetLabelDsc("EvidenceRelatesTo", output) Then output = XperiosLanguage.GetLanguageString("EvidenceRelatesTo", "Evidence Relates To")
            Return output
        End Get

    End Property

    Public ReadOnly Property EvidenceRelatesTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceRelatesTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                    End If
                    ' Like BookingEvidence and BookingLineID, this field shows in View mode even
                    ' at its default of 0, because the View branch is empty.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property EvidenceRelatesTo_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("EvidenceRelatesTo")
            If output = "" Then output = XperiosLanguage.GetLanguageString("EvidenceRelatesTo_ToolTip", "Enter Evidence Relates To")
            Return output
        End Get

    End Property

#End Region

#Region " - FileExtension "

    ''' <summary>
    ''' Only ten characters are declared for the extension, and only on the attribute.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FileExtension Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FileExtension
        End Get
        Set(ByVal value As String)
            ' A null extension is ignored like the other strings; pass an empty string to clear
            ' it.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As String = ItemModel.FileExtension

            If ChangePropertyValue(Of String)(ItemModel.FileExtension, value, "FileExtension") Then
                RaisePropertyChanged("FileExtension")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of String)("FileExtension", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property FileExtension_Label() As String
        Get
            Dim output As String = ""
            If Not UserGetLabelDsc("FileExtension", output) Then output = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            Return output
        End Get

    End Property

    Public ReadOnly Property FileExtension_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                        ' An empty or null extension is hidden in View mode.
                        If FileExtension = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property FileExtension_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("FileExtension")
            If output = "" Then output = XperiosLanguage.GetLanguageString("FileExtension_ToolTip", "Enter File Extension")
            Return output
        End Get

    End Property

#End Region

#Region " - LinkURL "

    ''' <summary>
    ''' The link is stored and returned as plain text; nothing here parses or validates it.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LinkURL Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LinkURL
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As String = ItemModel.LinkURL

            If ChangePropertyValue(Of String)(ItemModel.LinkURL, value, "LinkURL") Then
                RaisePropertyChanged("LinkURL")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of String)("LinkURL", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property LinkURL_Label() As String
        Get
            Dim output As String = ""
            If Not UserGetLabelDsc("LinkURL", output) Then output = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            Return output
        End Get

    End Property

    Public ReadOnly Property LinkURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                        ' An empty or null link is hidden in View mode.
                        If LinkURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property LinkURL_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("LinkURL")
            If output = "" Then output = XperiosLanguage.GetLanguageString("LinkURL_ToolTip", "Enter Link URL")
            Return output
        End Get

    End Property

#End Region

#Region " - MediaType "

    <VSEditor("tblBookingEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MediaType Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.MediaType
        End Get
        Set(ByVal value As String)
            ' Both guards exit before originalvalue is read, so PropertyModified never runs for a
            ' null value or a missing model.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As String = ItemModel.MediaType

            If ChangePropertyValue(Of String)(ItemModel.MediaType, value, "MediaType") Then
                RaisePropertyChanged("MediaType")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of String)("MediaType", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property MediaType_Label() As String
        Get
            Dim output As String = ""
            If Not UserGetLabelDsc("MediaType", output) Then output = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            Return output
        End Get

    End Property

    Public ReadOnly Property MediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                        ' An empty or null media type is hidden in View mode.
                        If MediaType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property MediaType_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("MediaType")
            If output = "" Then output = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            Return output
        End Get

    End Property

#End Region

#Region " - Status "

    ''' <summary>
    ''' Status is declared with a length of one character, but the setter accepts any non-null
    ''' string as given.
    ''' </summary>
    <VSEditor("tblBookingEvidence", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Status Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Status
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim originalvalue As String = ItemModel.Status

            ' An unchanged status raises no PropertyChanged, but still reaches PropertyModified
            ' below with the old value equal to the current one.
            If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of String)("Status", originalvalue, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim output As String = ""
            If Not UserGetLabelDsc("Status", output) Then output = XperiosLanguage.GetLanguageString("Status", "Status")
            Return output
        End Get

    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'show by default
                    If Me.ViewMode = ModifyViewModeEnum.View Then
                        ' An empty or null status is hidden in View mode.
                        If Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    ' Edit modes always show Status, even when it is empty, so it can be filled
                    ' in.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim output As String
            output = UserDefinedToolTip("Status")
            ' The tooltip fallback is resolved on every read, the same as every other tooltip
            ' here.
            If output = "" Then output = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            Return output
        End Get

    End Property

#End Region

#End Region

End Class
#End Region
