' Backs one evidence record attached to an event delegate with bindable properties. The editable
' fields read from and write to ItemModel, and fall back to the LKEventEvidenceViewModel lookup
' row when no model is loaded. The read-only EventDelegate_ properties expose columns of the
' joined delegate, event, service type and contact rows, all taken from
' EventDelegate_EventDelegateLK. Each field has matching _Label, _Visible and often _ToolTip or
' _Formatted members, which ask user hooks first and then fall back to language strings or
' built-in formats. GetItemAsync loads the model through EventEvidenceProxy, and SaveDataAsync
' writes it back and then mirrors it to the sync store through UpdateLKDataAsync. MediaTypeNo
' classifies the evidence so that icons, tooltips and the OpenAttachment command can choose
' between opening the stored link directly and first fetching a secure storage address.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class EventEvidenceViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Typed for the delegate lookup view model. The EventDelegate_ joined properties below read
    ''' their values from EventDelegate_EventDelegateLK, which
    ''' EnsureEventDelegate_EventDelegateLKLoadedAsync replaces after a successful fetch. Until a
    ''' lookup is present, those properties return Nothing or their type's default value.
    ''' </summary>
    Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel
    '---------------------------------------
    'Create properties to access ItemModel's colleciton
    Public ReadOnly Property ParentCollection As EventEvidenceViewModelCollection
        Get
            ' ParentListCollection is assigned by the constructor, so this is Nothing for an item
            ' built without a collection. RootViewModel checks for that case, and the setters only
            ' touch the collection when Attached is set.
            Return ParentListCollection
        End Get
    End Property
    '----------------------------------------
    ' Property to acess LK_Model
    ' This should always be non null allowing safe accessing of model properties
    Public ReadOnly Property LKEventEvidenceViewModel As LKEventEvidenceViewModel
        Get
            ' Returns the base LKViewModel, which the constructor stores and InitLookupViewModel
            ' can replace. The property getters below read from it only when ItemModel is Nothing,
            ' so it supplies values for a row that has a lookup entry but no full model yet.
            Return LKViewModel
        End Get
    End Property
    '---------------------------------------
    'Create property to access Item model
    Public Overloads Property ItemModel As EventEvidenceModel
        Get
            ' Overloads hides the base member with a typed view of the same storage,
            ' ItemModelBase. The untyped IBaseModel passed to the constructor and the model
            ' assigned by GetItemAsync therefore end up behind this one property.
            Return MyBase.ItemModelBase
        End Get
        Set(value As EventEvidenceModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
    '---------------------------------------
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            ' The user hook is asked first; when it returns True it has already filled DscValue
            ' through its ByRef argument and the built-in format is skipped.
            Dim DscValue As String = ""
            If UserGetFormattedValue("DateEvidenceProvided", DscValue) = False Then
                ' The built-in format gives a two-digit day, an abbreviated month name and a
                ' two-digit year, joined by hyphens. It uses CurrentUICulture, so the month
                ' abbreviation follows the UI language. The Date.MinValue fallback returned
                ' without model or lookup still yields a formatted string, not an empty one.
                DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            End If
            Return DscValue
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided As Date
        Get
            ' In design mode the string literal is converted to Date by Visual Basic's implicit
            ' conversion. Designers get a fixed sample without ItemModel or the lookup being
            ' touched.
            If IsDesignMode = True Then Return "01-Jan-2000"
            ' The full model takes priority. Before GetItemAsync assigns one, the value comes from
            ' the lookup row by column name, and only when both are missing does the getter fall
            ' back to a default.
            If ItemModel IsNot Nothing Then
                Return ItemModel.DateEvidenceProvided
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                Return LKEventEvidenceViewModel.GetValue(Of Date)("DateEvidenceProvided")
            Else
                ' Date.MinValue equals CDate(Nothing), so DateEvidenceProvided_Visible treats this
                ' fallback as empty and hides the field in View mode.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            ' With no model loaded the assignment is dropped without an error. The lookup row is
            ' only ever read here, never written.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified can
            ' be handed the value from before the edit.
            Dim ValueBeforeChange As Date = ItemModel.DateEvidenceProvided
            ' Notifications are raised only when ChangePropertyValue returns True. The _Formatted
            ' text is notified too because it is derived from this value and would otherwise show
            ' stale text in bindings.
            If ChangePropertyValue(Of Date)(ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") Then
                RaisePropertyChanged("DateEvidenceProvided")
                RaisePropertyChanged("DateEvidenceProvided_Formatted")
            End If
            ' This block runs whether or not ChangePropertyValue reported a change. Assigning the
            ' date the model already holds still marks the model, the view model and the attached
            ' collection as modified.
            ItemModel.MarkAsModified()
            ' Attached is checked first because an item built with Attach False may have no
            ' ParentCollection. Setting Modified on a Nothing collection would throw.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified receives the field name, the value captured before the change and
            ' True, after the model and the modified flags are already updated.
            PropertyModified(Of Date)("DateEvidenceProvided", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property DateEvidenceProvided_Label As String
        Get
            Dim DscValue As String = ""
            ' UserGetLabelDsc can supply a label through its ByRef argument. Otherwise the
            ' language string keyed by the field name is used, with the English text as its
            ' default.
            If UserGetLabelDsc("DateEvidenceProvided", DscValue) = False Then
                DscValue = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for DateEvidenceProvided_Visible
    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' Hide and Show from the user hook override everything else. Notspecified hands the
            ' decision to ViewMode, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("DateEvidenceProvided")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty date is hidden: one equal to CDate(Nothing),
                            ' which is Date.MinValue, the getter's fallback. In every other mode
                            ' the field shows so the date can be entered.
                            VisValue = If(DateEvidenceProvided = CDate(Nothing), False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_ToolTip As String
        Get
            ' UserDefinedToolTip goes first. Visual Basic's = treats Nothing as equal to "", so a
            ' hook that returns Nothing also falls through to the language string keyed
            ' "<field>_ToolTip".
            Dim TipDsc As String = UserDefinedToolTip("DateEvidenceProvided")
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("DateEvidenceProvided_ToolTip", "Enter Date Evidence Provided")
            Return TipDsc
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "EventDelegate")>
    Public Property EventDelegate As Guid
        Get
            ' Design mode returns a parsed constant Guid, so designers never reach ItemModel or
            ' the lookup.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventDelegate
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                ' Without a model, the delegate key comes from the lookup row's "EventDelegate"
                ' column.
                Return LKEventEvidenceViewModel.GetValue(Of Guid)("EventDelegate")
            Else
                Return CType(Nothing, Guid)
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim ValueBeforeChange As Guid = ItemModel.EventDelegate
            ' Besides EventDelegate itself, EventDelegate_EventDelegateLK is notified so that
            ' bindings to the joined lookup are read again. The lookup object is not fetched again
            ' here; EnsureEventDelegate_EventDelegateLKLoadedAsync has to be called to get the row
            ' for the new delegate key.
            If ChangePropertyValue(Of Guid)(ItemModel.EventDelegate, value, "EventDelegate") Then
                RaisePropertyChanged("EventDelegate")
                RaisePropertyChanged("EventDelegate_EventDelegateLK")
            End If
            ' As in the other setters, the modified flags are set even when the new key equals the
            ' old one.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("EventDelegate", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate", DscValue) = False Then
                ' The language string uses the field name as key and "Event Delegate" as the
                ' default text.
                DscValue = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Visible
    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' Unlike the date field, a Guid field has no empty test. Both ViewMode branches show
            ' it, so only the user hook can hide it.
            Select Case UserCodeCheckVisibility("EventDelegate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' View mode and every other mode give the same result here; only Hide
                            ' or an unknown hook value turns the field off.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("EventDelegate")
            ' The tooltip fallback key adds "_ToolTip" to the field name, so labels and tooltips
            ' can be translated separately.
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("EventDelegate_ToolTip", "Enter Event Delegate")
            Return TipDsc
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "EventEvidence")>
    Public Property EventEvidence As Guid
        Get
            ' Design mode gets a parsed constant, as for EventDelegate.
            If IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventEvidence
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                ' Without a model, the key comes from the lookup's "ID" column rather than one
                ' named "EventEvidence". GetItemAsync without an ID reloads from this value, so it
                ' is how a row with only a lookup entry finds its full model.
                Return LKEventEvidenceViewModel.GetValue(Of Guid)("ID")
            Else
                Return CType(Nothing, Guid)
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim ValueBeforeChange As Guid = ItemModel.EventEvidence
            ' Only EventEvidence is notified, because no other property is derived from it in this
            ' class. GetSecureURIAsync reads it when it builds the storage path.
            If ChangePropertyValue(Of Guid)(ItemModel.EventEvidence, value, "EventEvidence") Then
                RaisePropertyChanged("EventEvidence")
            End If
            ' The modified flags are set whether or not the key actually changed.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("EventEvidence", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventEvidence_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventEvidence", DscValue) = False Then
                ' The label key is the bare field name with "Event Evidence" as default text, the
                ' same default that EventEvidenceDsc_Label uses.
                DscValue = XperiosLanguage.GetLanguageString("EventEvidence", "Event Evidence")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventEvidence_Visible
    Public ReadOnly Property EventEvidence_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' The same hook-then-ViewMode rule as the other Guid fields; no empty test is made on
            ' the key.
            Select Case UserCodeCheckVisibility("EventEvidence")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventEvidence_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("EventEvidence")
            ' Falls back to the "EventEvidence_ToolTip" language string when the hook yields
            ' nothing.
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("EventEvidence_ToolTip", "Enter Event Evidence")
            Return TipDsc
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "EventEvidenceDsc", MaxLength:=255)>
    Public Property EventEvidenceDsc As String
        Get
            ' Designers see a bracketed placeholder that names the field, so the binding can be
            ' recognised on screen.
            If IsDesignMode = True Then Return "(EventEvidenceDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.EventEvidenceDsc
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                ' Without a model, the description comes from the lookup's "EventEvidenceDsc"
                ' column and may be Nothing.
                Return LKEventEvidenceViewModel.GetValue(Of String)("EventEvidenceDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored before the model is even checked, so a binding can clear
            ' the text to "" but never to Nothing. The limit of 255 in the VSEditor attribute is
            ' not applied here; the string goes on as given.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim ValueBeforeChange As String = ItemModel.EventEvidenceDsc
            ' ChangePropertyValue decides whether a notification is raised; the modified flags
            ' below are set either way.
            If ChangePropertyValue(Of String)(ItemModel.EventEvidenceDsc, value, "EventEvidenceDsc") Then
                RaisePropertyChanged("EventEvidenceDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("EventEvidenceDsc", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventEvidenceDsc_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventEvidenceDsc", DscValue) = False Then
                ' Keyed "EventEvidenceDsc" but with the same default text as EventEvidence_Label.
                ' Both labels read "Event Evidence" unless the hook or the language strings tell
                ' them apart.
                DscValue = XperiosLanguage.GetLanguageString("EventEvidenceDsc", "Event Evidence")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventEvidenceDsc_Visible
    Public ReadOnly Property EventEvidenceDsc_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' The user hook for "EventEvidenceDsc" is asked first, then ViewMode.
            Select Case UserCodeCheckVisibility("EventEvidenceDsc")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Visual Basic's string = treats Nothing and "" as equal. A
                            ' description that is Nothing or empty is therefore hidden in View
                            ' mode and shown in the other modes for entry.
                            VisValue = If(EventEvidenceDsc = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventEvidenceDsc_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("EventEvidenceDsc")
            ' The tooltip default text repeats the label text; the language key
            ' "EventEvidenceDsc_ToolTip" keeps them separable.
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("EventEvidenceDsc_ToolTip", "Enter Event Evidence")
            Return TipDsc
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode = True Then Return "(FileExtension Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.FileExtension
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                ' Without a model the extension comes from the lookup's "FileExtension" column.
                Return LKEventEvidenceViewModel.GetValue(Of String)("FileExtension")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, and the 10-character limit named in the VSEditor attribute is
            ' not enforced in the setter.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim ValueBeforeChange As String = ItemModel.FileExtension
            ' Only FileExtension is notified. Nothing else in this class reads it except
            ' UpdateLKDataAsync, which copies it into the sync model.
            If ChangePropertyValue(Of String)(ItemModel.FileExtension, value, "FileExtension") Then
                RaisePropertyChanged("FileExtension")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("FileExtension", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property FileExtension_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("FileExtension", DscValue) = False Then
                ' The language key is the field name, with "File Extension" as the default.
                DscValue = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for FileExtension_Visible
    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' Visibility follows the hook first, then ViewMode.
            Select Case UserCodeCheckVisibility("FileExtension")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a Nothing or empty extension hides the field, because =
                            ' compares Nothing equal to "".
                            VisValue = If(FileExtension = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property FileExtension_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("FileExtension")
            ' Tooltip fallback keyed "FileExtension_ToolTip".
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("FileExtension_ToolTip", "Enter File Extension")
            Return TipDsc
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode = True Then Return "(LinkURL Value)"
            If ItemModel IsNot Nothing Then
                ' LinkURL feeds MediaTypeNo, GetYoutubeURI and the OpenAttachment command, so
                ' whatever this getter returns decides how the evidence is opened.
                Return ItemModel.LinkURL
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                Return LKEventEvidenceViewModel.GetValue(Of String)("LinkURL")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped. An empty string is kept, and that switches OpenAttachment to the
            ' secure-storage path.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim ValueBeforeChange As String = ItemModel.LinkURL
            ' Only LinkURL is notified. MediaTypeNo, EvidenceIconPath, OpenAttachmentIconPath and
            ' URI depend on it but are not raised, so their bindings keep the old values until
            ' something else refreshes them.
            If ChangePropertyValue(Of String)(ItemModel.LinkURL, value, "LinkURL") Then
                RaisePropertyChanged("LinkURL")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("LinkURL", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property LinkURL_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("LinkURL", DscValue) = False Then
                ' Label key "LinkURL", default "Link URL".
                DscValue = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for LinkURL_Visible
    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' Visibility follows the hook first, then ViewMode.
            Select Case UserCodeCheckVisibility("LinkURL")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a Nothing or empty link hides the field.
                            VisValue = If(LinkURL = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property LinkURL_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("LinkURL")
            ' Tooltip fallback keyed "LinkURL_ToolTip".
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("LinkURL_ToolTip", "Enter Link URL")
            Return TipDsc
        End Get
    End Property
    ' Property to handle the Value of the property
    <VSEditor("tblEventEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType As String
        Get
            ' Design-mode placeholder; MediaTypeNo reads this getter too, so in design mode the
            ' placeholder text is what gets classified.
            If IsDesignMode = True Then Return "(MediaType Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.MediaType
            ElseIf LKEventEvidenceViewModel IsNot Nothing Then
                ' Without a model the media type comes from the lookup's "MediaType" column;
                ' MediaTypeNo turns a Nothing here into "".
                Return LKEventEvidenceViewModel.GetValue(Of String)("MediaType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, and the 255 limit in the attribute is not checked.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim ValueBeforeChange As String = ItemModel.MediaType
            ' Only MediaType is notified, although MediaTypeNo and the icon and tooltip properties
            ' built on it change with this value.
            If ChangePropertyValue(Of String)(ItemModel.MediaType, value, "MediaType") Then
                RaisePropertyChanged("MediaType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("MediaType", ValueBeforeChange, True)
        End Set
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property MediaType_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("MediaType", DscValue) = False Then
                ' Label key "MediaType", default "Media Type".
                DscValue = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for MediaType_Visible
    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean

            ' Visibility follows the hook first, then ViewMode.
            Select Case UserCodeCheckVisibility("MediaType")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty or Nothing media type is hidden.
                            VisValue = If(MediaType = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property MediaType_ToolTip As String
        Get
            Dim TipDsc As String = UserDefinedToolTip("MediaType")
            ' Tooltip fallback keyed "MediaType_ToolTip".
            If TipDsc = "" Then TipDsc = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            Return TipDsc
        End Get
    End Property
    ''' <summary>
    ''' The root view model is taken from the owning collection. An item without a collection
    ''' reports Nothing instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' The constructor wires the item to its collection and models before InitialiseViewModel runs.
    ''' ParentCollection may be Nothing only when Attach is False, because attaching calls
    ''' VmList.Add on it.
    ''' </summary>
    Public Sub New(ParentCollection As EventEvidenceViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        ' The collection is stored first so that the ParentCollection and RootViewModel properties
        ' work from here on.
        MyBase.ParentListCollection = ParentCollection
        ' The null-conditional ?. lets a detached item be built without a collection; its
        ' ParentViewModel is then Nothing.
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        ' The model goes into ItemModelBase, the storage behind the typed ItemModel property; it
        ' may be Nothing, in which case the getters fall back to the lookup.
        MyBase.ItemModelBase = ItemModel
        ' The optional lookup view model is kept as given, including Nothing.
        Me.LKViewModel = LKViewModel
        MyBase.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attached items add themselves to the collection's VmList; detached ones stay out of it
        ' and never set ParentCollection.Modified.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' The item type text is set before initialisation, so InitialiseViewModel already sees it.
        ItemTypeDsc = "EventEvidences"
        ' Runs last, after parent, model, lookup and flags are all in place.
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Builds a lookup view model around a new, empty LKEventEvidenceModel and makes it
    ''' LKViewModel, replacing whatever was there. The getters' lookup branch then reads from that
    ''' empty row.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKEventEvidenceVM = New LKEventEvidenceViewModel
        Dim LKEventEvidenceM = New LKEventEvidenceModel
        ' The model is attached before the view model is published through LKViewModel.
        LKEventEvidenceVM.LKEventEvidenceModel = LKEventEvidenceM
        LKViewModel = LKEventEvidenceVM
    End Sub
    '=====================================================================================
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "EventID")>
    Public ReadOnly Property EventDelegate_EventID As Guid
        Get
            ' Design mode returns a parsed constant Guid.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The joined lookup is read once into a local, so the Nothing test and the value read
            ' use the same object even if EnsureEventDelegate_EventDelegateLKLoadedAsync swaps the
            ' lookup in between.
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' EventID is a non-nullable Guid, so with no lookup the default Guid is returned,
                ' not Nothing.
                Return CType(Nothing, Guid)
            Else
                Return LKModelValue.EventID
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_EventID_Label As String
        Get
            Dim DscValue As String = ""
            ' The user hook is keyed by the prefixed name "EventDelegate_EventID", while the
            ' language string uses the bare column key "EventID".
            If UserGetLabelDsc("EventDelegate_EventID", DscValue) = False Then
                DscValue = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_EventID_Visible
    Public ReadOnly Property EventDelegate_EventID_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Non-nullable Guid, so no empty test is made; the field shows unless the hook hides
            ' it.
            Select Case UserCodeCheckVisibility("EventDelegate_EventID")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Both ViewMode branches show the value.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "PupilID")>
    Public ReadOnly Property EventDelegate_PupilID As Guid?
        Get
            ' Design mode returns a parsed constant Guid widened to Guid?.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' PupilID is nullable, so a missing lookup gives Nothing, which the visibility
                ' check treats as empty.
                Return Nothing
            Else
                Return LKModelValue.PupilID
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_PupilID_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_PupilID", DscValue) = False Then
                ' The language key drops the "EventDelegate_" prefix; the hook key keeps it.
                DscValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_PupilID_Visible
    Public ReadOnly Property EventDelegate_PupilID_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook is keyed by the prefixed name.
            Select Case UserCodeCheckVisibility("EventDelegate_PupilID")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a PupilID without a value is hidden; the other modes
                            ' show it.
                            VisValue = If(EventDelegate_PupilID Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Debtor")>
    Public ReadOnly Property EventDelegate_Debtor As Guid?
        Get
            ' Same design-mode constant as the other Guid? fields.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nullable result: no lookup gives Nothing.
                Return Nothing
            Else
                Return LKModelValue.Debtor
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Debtor_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Debtor", DscValue) = False Then
                ' Language key and default are both "Debtor".
                DscValue = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Debtor_Visible
    Public ReadOnly Property EventDelegate_Debtor_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Debtor")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A Debtor without a value hides the field in View mode.
                            VisValue = If(EventDelegate_Debtor Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Booker")>
    Public ReadOnly Property EventDelegate_Booker As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no delegate lookup is present.
                Return Nothing
            Else
                Return LKModelValue.Booker
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Booker_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Booker", DscValue) = False Then
                ' Language key and default are both "Booker".
                DscValue = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Booker_Visible
    Public ReadOnly Property EventDelegate_Booker_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Booker")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' View mode hides a Booker without a value.
                            VisValue = If(EventDelegate_Booker Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
    Public ReadOnly Property EventDelegate_Status As String
        Get
            ' Design mode shows "A", which EventDelegate_Status_Formatted turns into its first
            ' listed text.
            If IsDesignMode Then Return "A"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' A missing lookup gives Nothing, which the formatter turns into "".
                Return Nothing
            Else
                Return LKModelValue.Status
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_Formatted As String
        Get
            Dim DscValue As String = ""
            ' A user-formatted value, when the hook supplies one, replaces the built-in
            ' code-to-text table entirely.
            If UserGetFormattedValue("EventDelegate_Status", DscValue) = False Then
                ' Nothing is handled before Select Case and gives an empty string.
                If EventDelegate_Status Is Nothing Then
                    DscValue = ""
                Else
                    ' Maps the one-letter status code to fixed text. For example "W" gives
                    ' "Waiting List" and "C" gives "Cancelled". These texts are not passed through
                    ' XperiosLanguage, so they do not follow the UI language the way the labels
                    ' do.
                    Select Case EventDelegate_Status
                        Case "A"
                            DscValue = "Active"
                        Case "C"
                            DscValue = "Cancelled"
                        Case "D"
                            DscValue = "Offer Declined"
                        Case "E"
                            DscValue = "Evaluation Required"
                        Case "I"
                            DscValue = "Invited from Waiting List"
                        Case "M"
                            DscValue = "Modification Requested"
                        Case "O"
                            DscValue = "OfferedPlace"
                        Case "P"
                            DscValue = "Rejected - Pending Cancellation"
                        Case "R"
                            DscValue = "RequestedCancellation"
                        Case "U"
                            DscValue = "Upload Evidense"
                        Case "W"
                            DscValue = "Waiting List"
                        ' A code outside the eleven listed gives empty text rather than the raw
                        ' code.
                        Case Else
                            DscValue = ""
                    End Select
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Status_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Status", DscValue) = False Then
                ' The language key is the bare "Status".
                DscValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Status_Visible
    Public ReadOnly Property EventDelegate_Status_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook is asked for "EventDelegate_Status".
            Select Case UserCodeCheckVisibility("EventDelegate_Status")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty or Nothing status code hides the field.
                            VisValue = If(EventDelegate_Status = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ''' <summary>
    ''' One visibility switch for each status text in EventDelegate_Status_Formatted, keyed
    ''' "EventDelegate_Status_&lt;name&gt;". None of them reads the current Status or ViewMode, so
    ''' each is shown unless the user hook returns Hide or an unknown value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Active_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Hook key for the Active status switch.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Active")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the entry in every ViewMode; this switch has no empty
                    ' test.
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_Cancelled_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Hook key for the Cancelled switch; the same Hide/Show/Notspecified rule applies.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_OfferDeclined_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook key here is "OfferDeclined", without the space found in the formatted text,
            ' so hook code must use this spelling.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferDeclined")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_EvaluationRequired_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Hook key for the Evaluation Required switch.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_EvaluationRequired")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_Invited_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook key is the short "Invited", not the full text shown for code "I".
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Invited")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_ModificationRequested_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Hook key for the Modification Requested switch.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_OfferedPlace_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Hook key for the Offered Place switch.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferedPlace")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_RejectedPendingCancellation_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook key "RejectedPendingCancellation" drops the dash and spaces of the
            ' displayed text.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_RejectedPendingCancellation")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_RequestedCancellation_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' Hook key for the Requested Cancellation switch.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_UploadEvidence_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook key is spelt "UploadEvidence"; the match is on this key, not on the
            ' displayed text.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_UploadEvidence")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_Waiting_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook key is the short "Waiting" for the Waiting List status.
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Waiting")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    VisValue = True
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "StartDate")>
    Public ReadOnly Property EventDelegate_StartDate As Date?
        Get
            ' The design-mode string is converted implicitly to Date and then widened to Date?.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' A missing lookup gives Nothing, and _Formatted then gives an empty string.
                Return Nothing
            Else
                Return LKModelValue.StartDate
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_StartDate_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_StartDate", DscValue) = False Then
                ' Reads as (EventDelegate_StartDate Is Nothing) = False, so only a start date with
                ' a value is formatted; otherwise DscValue stays "".
                If EventDelegate_StartDate Is Nothing = False Then
                    ' A boxed Date? with a value formats as its Date, giving the same
                    ' day-month-year pattern under CurrentUICulture as
                    ' DateEvidenceProvided_Formatted.
                    DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_StartDate)
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_StartDate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_StartDate", DscValue) = False Then
                ' Language key "StartDate", default "Start Date".
                DscValue = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_StartDate_Visible
    Public ReadOnly Property EventDelegate_StartDate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_StartDate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a start date without a value is hidden.
                            VisValue = If(EventDelegate_StartDate Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "FinishDate")>
    Public ReadOnly Property EventDelegate_FinishDate As Date?
        Get
            ' Design-mode sample date, converted from the string literal.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is present.
                Return Nothing
            Else
                Return LKModelValue.FinishDate
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_FinishDate_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_FinishDate", DscValue) = False Then
                ' Only a finish date with a value is formatted; Nothing leaves the empty string.
                If EventDelegate_FinishDate Is Nothing = False Then
                    ' Uses the same culture and pattern as the other date fields, so the time part
                    ' of the value is not shown.
                    DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_FinishDate)
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_FinishDate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_FinishDate", DscValue) = False Then
                ' Language key "FinishDate".
                DscValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_FinishDate_Visible
    Public ReadOnly Property EventDelegate_FinishDate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_FinishDate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a finish date without a value is hidden.
                            VisValue = If(EventDelegate_FinishDate Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "LeaveRequestDate")>
    Public ReadOnly Property EventDelegate_LeaveRequestDate As Date?
        Get
            ' Design-mode sample date.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no delegate lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.LeaveRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_LeaveRequestDate", DscValue) = False Then
                ' Formatting is skipped for Nothing, leaving "".
                If EventDelegate_LeaveRequestDate Is Nothing = False Then
                    ' Same pattern and UI culture as the other dates.
                    DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_LeaveRequestDate)
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveRequestDate", DscValue) = False Then
                ' Language key "LeaveRequestDate".
                DscValue = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_LeaveRequestDate_Visible
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a leave request date without a value is hidden.
                            VisValue = If(EventDelegate_LeaveRequestDate Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(LeaveRequestInfo Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded; the 1000 limit in the attribute is metadata
                ' for editors only, since this property is read-only.
                Return Nothing
            Else
                Return LKModelValue.LeaveRequestInfo
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveRequestInfo", DscValue) = False Then
                ' Language key "LeaveRequestInfo".
                DscValue = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_LeaveRequestInfo_Visible
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode, text that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_LeaveRequestInfo = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(LeaveReasonInfo Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.LeaveReasonInfo
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveReasonInfo", DscValue) = False Then
                ' Language key "LeaveReasonInfo".
                DscValue = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_LeaveReasonInfo_Visible
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode, text that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_LeaveReasonInfo = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "LeaveReason")>
    Public ReadOnly Property EventDelegate_LeaveReason As Guid?
        Get
            ' Design-mode constant Guid widened to Guid?.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.LeaveReason
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_LeaveReason_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveReason", DscValue) = False Then
                ' Language key "LeaveReason".
                DscValue = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_LeaveReason_Visible
    Public ReadOnly Property EventDelegate_LeaveReason_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReason")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a leave reason without a value is hidden.
                            VisValue = If(EventDelegate_LeaveReason Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "ApplicationDateTime")>
    Public ReadOnly Property EventDelegate_ApplicationDateTime As Date
        Get
            ' Design-mode sample from the string literal.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' ApplicationDateTime is a non-nullable Date, so a missing lookup gives
                ' CType(Nothing, Date), which is Date.MinValue, not Nothing.
                Return CType(Nothing, Date)
            Else
                Return LKModelValue.ApplicationDateTime
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted As String
        Get
            Dim DscValue As String = ""
            ' Unlike the nullable dates there is no Nothing test here. The Date.MinValue fallback
            ' is formatted too, giving a non-empty string even when no lookup is present.
            If UserGetFormattedValue("EventDelegate_ApplicationDateTime", DscValue) = False Then
                ' Only the date part is shown; the pattern has no hour or minute even though the
                ' column holds a date and time.
                DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ApplicationDateTime)
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ApplicationDateTime", DscValue) = False Then
                ' Language key "ApplicationDateTime".
                DscValue = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ApplicationDateTime_Visible
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the value is hidden when it equals CDate(Nothing),
                            ' which is exactly the fallback used when no lookup is present.
                            VisValue = If(EventDelegate_ApplicationDateTime = CDate(Nothing), False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property EventDelegate_ApplicationRef As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(ApplicationRef Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.ApplicationRef
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ApplicationRef_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ApplicationRef", DscValue) = False Then
                ' Language key "ApplicationRef", default "Application Ref".
                DscValue = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ApplicationRef_Visible
    Public ReadOnly Property EventDelegate_ApplicationRef_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationRef")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a reference that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_ApplicationRef = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DiscountCodeID")>
    Public ReadOnly Property EventDelegate_DiscountCodeID As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.DiscountCodeID
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DiscountCodeID_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DiscountCodeID", DscValue) = False Then
                ' Language key "DiscountCodeID".
                DscValue = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DiscountCodeID_Visible
    Public ReadOnly Property EventDelegate_DiscountCodeID_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a discount code ID without a value is hidden.
                            VisValue = If(EventDelegate_DiscountCodeID Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Bursary1")>
    Public ReadOnly Property EventDelegate_Bursary1 As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Bursary1
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Bursary1_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Bursary1", DscValue) = False Then
                ' Language key "Bursary1", default "Bursary 1".
                DscValue = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Bursary1_Visible
    Public ReadOnly Property EventDelegate_Bursary1_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary1")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A first bursary without a value is hidden in View mode.
                            VisValue = If(EventDelegate_Bursary1 Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Bursary2")>
    Public ReadOnly Property EventDelegate_Bursary2 As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Bursary2
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Bursary2_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Bursary2", DscValue) = False Then
                ' Language key "Bursary2".
                DscValue = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Bursary2_Visible
    Public ReadOnly Property EventDelegate_Bursary2_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary2")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A second bursary without a value is hidden in View mode.
                            VisValue = If(EventDelegate_Bursary2 Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.DepositInvoiceTransID
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", DscValue) = False Then
                ' Language key "DepositInvoiceTransID".
                DscValue = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DepositInvoiceTransID_Visible
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a deposit invoice ID without a value is hidden.
                            VisValue = If(EventDelegate_DepositInvoiceTransID Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Bursary1Amt")>
    Public ReadOnly Property EventDelegate_Bursary1Amt As Decimal
        Get
            ' The Double literal 1.0 converts to a Decimal sample for designers.
            If IsDesignMode Then Return 1.0
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Non-nullable Decimal: without a lookup the amount is 0, which is
                ' indistinguishable from a real zero bursary.
                Return CType(Nothing, Decimal)
            Else
                Return LKModelValue.Bursary1Amt
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_Bursary1Amt", DscValue) = False Then
                ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture
                ' used by the date fields. For example, 250.5 under an en-GB culture gives
                ' "£250.50". The fallback 0 is formatted too, so it shows as a zero currency
                ' amount, not blank.
                DscValue = String.Format("{0:c}", EventDelegate_Bursary1Amt)
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Bursary1Amt_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Bursary1Amt", DscValue) = False Then
                ' Language key "Bursary1Amt", default "Bursary 1 Amt".
                DscValue = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Bursary1Amt_Visible
    Public ReadOnly Property EventDelegate_Bursary1Amt_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an amount of exactly 0 is hidden, whether it came from
                            ' the data or from the missing-lookup fallback.
                            VisValue = If(EventDelegate_Bursary1Amt = 0.0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Bursary2Amt")>
    Public ReadOnly Property EventDelegate_Bursary2Amt As Decimal
        Get
            ' Design-mode sample amount.
            If IsDesignMode Then Return 1.0
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the amount is 0.
                Return CType(Nothing, Decimal)
            Else
                Return LKModelValue.Bursary2Amt
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_Bursary2Amt", DscValue) = False Then
                ' Currency format under CurrentCulture, so an amount of 0 still gives a formatted
                ' zero.
                DscValue = String.Format("{0:c}", EventDelegate_Bursary2Amt)
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Bursary2Amt_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Bursary2Amt", DscValue) = False Then
                ' Language key "Bursary2Amt".
                DscValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Bursary2Amt_Visible
    Public ReadOnly Property EventDelegate_Bursary2Amt_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an amount of 0 is hidden.
                            VisValue = If(EventDelegate_Bursary2Amt = 0.0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "InvoiceTransID")>
    Public ReadOnly Property EventDelegate_InvoiceTransID As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.InvoiceTransID
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_InvoiceTransID_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_InvoiceTransID", DscValue) = False Then
                ' Language key "InvoiceTransID".
                DscValue = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_InvoiceTransID_Visible
    Public ReadOnly Property EventDelegate_InvoiceTransID_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an invoice ID without a value is hidden.
                            VisValue = If(EventDelegate_InvoiceTransID Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "InterestSource")>
    Public ReadOnly Property EventDelegate_InterestSource As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.InterestSource
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_InterestSource_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_InterestSource", DscValue) = False Then
                ' Language key "InterestSource".
                DscValue = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_InterestSource_Visible
    Public ReadOnly Property EventDelegate_InterestSource_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_InterestSource")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an interest source without a value is hidden.
                            VisValue = If(EventDelegate_InterestSource Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "AdditionalInformationForm")>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.AdditionalInformationForm
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_AdditionalInformationForm", DscValue) = False Then
                ' Language key "AdditionalInformationForm".
                DscValue = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_AdditionalInformationForm_Visible
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a form ID without a value is hidden.
                            VisValue = If(EventDelegate_AdditionalInformationForm Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "OfferDate")>
    Public ReadOnly Property EventDelegate_OfferDate As Date?
        Get
            ' Design-mode sample date.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.OfferDate
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_OfferDate", DscValue) = False Then
                ' Only an offer date with a value is formatted.
                If EventDelegate_OfferDate Is Nothing = False Then
                    ' Same pattern and UI culture as the other dates.
                    DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_OfferDate)
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_OfferDate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_OfferDate", DscValue) = False Then
                ' Language key "OfferDate".
                DscValue = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_OfferDate_Visible
    Public ReadOnly Property EventDelegate_OfferDate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_OfferDate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an offer date without a value is hidden.
                            VisValue = If(EventDelegate_OfferDate Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "InviteDate")>
    Public ReadOnly Property EventDelegate_InviteDate As Date?
        Get
            ' Design-mode sample date.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.InviteDate
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_InviteDate", DscValue) = False Then
                ' Only an invite date with a value is formatted; otherwise the result stays "".
                If EventDelegate_InviteDate Is Nothing = False Then
                    ' Same day-month-year pattern under CurrentUICulture.
                    DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_InviteDate)
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_InviteDate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_InviteDate", DscValue) = False Then
                ' Language key "InviteDate".
                DscValue = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_InviteDate_Visible
    Public ReadOnly Property EventDelegate_InviteDate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_InviteDate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an invite date without a value is hidden.
                            VisValue = If(EventDelegate_InviteDate Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "ChangeRequestDate")>
    Public ReadOnly Property EventDelegate_ChangeRequestDate As Date?
        Get
            ' Design-mode sample date.
            If IsDesignMode Then Return "01-Jan-2000"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.ChangeRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_ChangeRequestDate", DscValue) = False Then
                ' Only a change request date with a value is formatted.
                If EventDelegate_ChangeRequestDate Is Nothing = False Then
                    ' Same pattern and culture as the other date fields.
                    DscValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ChangeRequestDate)
                End If
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ChangeRequestDate", DscValue) = False Then
                ' Language key "ChangeRequestDate".
                DscValue = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ChangeRequestDate_Visible
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a change request date without a value is hidden.
                            VisValue = If(EventDelegate_ChangeRequestDate Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(ChangeRequestInfo Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.ChangeRequestInfo
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ChangeRequestInfo", DscValue) = False Then
                ' Language key "ChangeRequestInfo".
                DscValue = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ChangeRequestInfo_Visible
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode text that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_ChangeRequestInfo = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "LeadDelegateQty")>
    Public ReadOnly Property EventDelegate_LeadDelegateQty As Integer
        Get
            ' Design-mode sample count of 1.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Non-nullable Integer: without a lookup the count is 0.
                Return CType(Nothing, Integer)
            Else
                Return LKModelValue.LeadDelegateQty
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_LeadDelegateQty_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_LeadDelegateQty", DscValue) = False Then
                ' Language key "LeadDelegateQty".
                DscValue = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_LeadDelegateQty_Visible
    Public ReadOnly Property EventDelegate_LeadDelegateQty_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeadDelegateQty")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a count of 0 is hidden, so a real zero and a missing
                            ' lookup look the same on screen.
                            VisValue = If(EventDelegate_LeadDelegateQty = 0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DelegateQty")>
    Public ReadOnly Property EventDelegate_DelegateQty As Integer
        Get
            ' Design-mode sample count.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the count is 0.
                Return CType(Nothing, Integer)
            Else
                Return LKModelValue.DelegateQty
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DelegateQty_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateQty", DscValue) = False Then
                ' Language key "DelegateQty".
                DscValue = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DelegateQty_Visible
    Public ReadOnly Property EventDelegate_DelegateQty_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateQty")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a count of 0 is hidden.
                            VisValue = If(EventDelegate_DelegateQty = 0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DelegateType1Qty")>
    Public ReadOnly Property EventDelegate_DelegateType1Qty As Integer
        Get
            ' Design-mode sample count.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the count is 0.
                Return CType(Nothing, Integer)
            Else
                Return LKModelValue.DelegateType1Qty
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DelegateType1Qty_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType1Qty", DscValue) = False Then
                ' Language key "DelegateType1Qty", default "Delegate Type 1 Qty".
                DscValue = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DelegateType1Qty_Visible
    Public ReadOnly Property EventDelegate_DelegateType1Qty_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType1Qty")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a count of 0 is hidden.
                            VisValue = If(EventDelegate_DelegateType1Qty = 0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DelegateType2Qty")>
    Public ReadOnly Property EventDelegate_DelegateType2Qty As Integer
        Get
            ' Design-mode sample count.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the count is 0.
                Return CType(Nothing, Integer)
            Else
                Return LKModelValue.DelegateType2Qty
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DelegateType2Qty_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType2Qty", DscValue) = False Then
                ' Language key "DelegateType2Qty".
                DscValue = XperiosLanguage.GetLanguageString("DelegateType2Qty", "Delegate Type 2 Qty")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DelegateType2Qty_Visible
    Public ReadOnly Property EventDelegate_DelegateType2Qty_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType2Qty")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a count of 0 is hidden.
                            VisValue = If(EventDelegate_DelegateType2Qty = 0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DelegateType3Qty")>
    Public ReadOnly Property EventDelegate_DelegateType3Qty As Integer
        Get
            ' Design-mode sample count.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the count is 0.
                Return CType(Nothing, Integer)
            Else
                Return LKModelValue.DelegateType3Qty
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DelegateType3Qty_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType3Qty", DscValue) = False Then
                ' Language key "DelegateType3Qty".
                DscValue = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3 Qty")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DelegateType3Qty_Visible
    Public ReadOnly Property EventDelegate_DelegateType3Qty_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType3Qty")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a count of 0 is hidden.
                            VisValue = If(EventDelegate_DelegateType3Qty = 0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DelegateType4Qty")>
    Public ReadOnly Property EventDelegate_DelegateType4Qty As Integer
        Get
            ' Design-mode sample count.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the count is 0.
                Return CType(Nothing, Integer)
            Else
                Return LKModelValue.DelegateType4Qty
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DelegateType4Qty_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DelegateType4Qty", DscValue) = False Then
                ' Language key "DelegateType4Qty".
                DscValue = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4 Qty")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DelegateType4Qty_Visible
    Public ReadOnly Property EventDelegate_DelegateType4Qty_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DelegateType4Qty")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a count of 0 is hidden.
                            VisValue = If(EventDelegate_DelegateType4Qty = 0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Remission")>
    Public ReadOnly Property EventDelegate_Remission As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Remission
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Remission_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Remission", DscValue) = False Then
                ' Language key and default are both "Remission".
                DscValue = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Remission_Visible
    Public ReadOnly Property EventDelegate_Remission_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Remission")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a remission without a value is hidden.
                            VisValue = If(EventDelegate_Remission Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Subsidy")>
    Public ReadOnly Property EventDelegate_Subsidy As Guid?
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Subsidy
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Subsidy_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Subsidy", DscValue) = False Then
                ' Language key and default are both "Subsidy".
                DscValue = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Subsidy_Visible
    Public ReadOnly Property EventDelegate_Subsidy_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Subsidy")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a subsidy without a value is hidden.
                            VisValue = If(EventDelegate_Subsidy Is Nothing, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property EventDelegate_DiscountDsc As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(DiscountDsc Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.DiscountDsc
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_DiscountDsc_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_DiscountDsc", DscValue) = False Then
                ' Keyed "DiscountDsc" but with default text "Discount", the same default that
                ' EventDelegate_Discount_Label uses.
                DscValue = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_DiscountDsc_Visible
    Public ReadOnly Property EventDelegate_DiscountDsc_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DiscountDsc")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a description that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_DiscountDsc = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Discount")>
    Public ReadOnly Property EventDelegate_Discount As Decimal
        Get
            ' Design-mode sample amount.
            If IsDesignMode Then Return 1.0
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the discount is 0.
                Return CType(Nothing, Decimal)
            Else
                Return LKModelValue.Discount
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Discount_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_Discount", DscValue) = False Then
                ' Currency under CurrentCulture; 0 formats as a zero amount rather than blank.
                DscValue = String.Format("{0:c}", EventDelegate_Discount)
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Discount_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Discount", DscValue) = False Then
                ' Language key "Discount".
                DscValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Discount_Visible
    Public ReadOnly Property EventDelegate_Discount_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Discount")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a discount of exactly 0 is hidden.
                            VisValue = If(EventDelegate_Discount = 0.0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Narrative", MaxLength:=255)>
    Public ReadOnly Property EventDelegate_Narrative As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(Narrative Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Narrative
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Narrative_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Narrative", DscValue) = False Then
                ' Language key "Narrative".
                DscValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Narrative_Visible
    Public ReadOnly Property EventDelegate_Narrative_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Narrative")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a narrative that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_Narrative = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Reason", MaxLength:=10000)>
    Public ReadOnly Property EventDelegate_Reason As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(Reason Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Reason
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Reason_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Reason", DscValue) = False Then
                ' Language key "Reason".
                DscValue = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Reason_Visible
    Public ReadOnly Property EventDelegate_Reason_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Reason")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a reason that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_Reason = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "Experience", MaxLength:=10000)>
    Public ReadOnly Property EventDelegate_Experience As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(Experience Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.Experience
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_Experience_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_Experience", DscValue) = False Then
                ' Language key "Experience".
                DscValue = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_Experience_Visible
    Public ReadOnly Property EventDelegate_Experience_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Experience")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode text that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_Experience = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEventDelegate", "VATCode")>
    Public ReadOnly Property EventDelegate_VATCode As Guid
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Non-nullable Guid: a missing lookup gives the default Guid, not Nothing.
                Return CType(Nothing, Guid)
            Else
                Return LKModelValue.VATCode
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_VATCode_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_VATCode", DscValue) = False Then
                ' The language default is "VATCode", written without a space, unlike most other
                ' default labels here.
                DscValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_VATCode_Visible
    Public ReadOnly Property EventDelegate_VATCode_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            ' The hook is asked first; no empty test follows for this non-nullable key.
            Select Case UserCodeCheckVisibility("EventDelegate_VATCode")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Shown in View mode and in every other mode.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_EventDsc As String
        Get
            ' Design-mode placeholder text; this column comes from the event row joined to the
            ' delegate.
            If IsDesignMode Then Return "(EventDsc Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.EventDsc
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_EventDsc_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_EventDsc", DscValue) = False Then
                ' Keyed "EventDsc" with default text "Event".
                DscValue = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_EventDsc_Visible
    Public ReadOnly Property EventDelegate_EventDsc_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_EventDsc")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an event description that is Nothing or empty is
                            ' hidden.
                            VisValue = If(EventDelegate_EventDsc = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventDelegate_ServiceType As Guid
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Non-nullable Guid from the joined event row; the default Guid without a lookup.
                Return CType(Nothing, Guid)
            Else
                Return LKModelValue.ServiceType
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ServiceType_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ServiceType", DscValue) = False Then
                ' Language key "ServiceType".
                DscValue = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ServiceType_Visible
    Public ReadOnly Property EventDelegate_ServiceType_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceType")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Shown in every ViewMode unless the hook hides it.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventDelegate_AcademicYear As Guid
        Get
            ' Design-mode constant.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Non-nullable Guid; the default Guid without a lookup.
                Return CType(Nothing, Guid)
            Else
                Return LKModelValue.AcademicYear
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_AcademicYear_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_AcademicYear", DscValue) = False Then
                ' Language key "AcademicYear".
                DscValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_AcademicYear_Visible
    Public ReadOnly Property EventDelegate_AcademicYear_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_AcademicYear")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Shown in every ViewMode unless the hook hides it.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_ServiceTypeDsc As String
        Get
            ' Design-mode placeholder; this column comes from the service type row.
            If IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.ServiceTypeDsc
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ServiceTypeDsc_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ServiceTypeDsc", DscValue) = False Then
                ' Keyed "ServiceTypeDsc" with the default text "Service Type", the same as
                ' EventDelegate_ServiceType_Label.
                DscValue = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ServiceTypeDsc_Visible
    Public ReadOnly Property EventDelegate_ServiceTypeDsc_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a description that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_ServiceTypeDsc = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property EventDelegate_ServiceTypeCategory As Byte
        Get
            ' Design-mode sample value, converted from the Integer literal to Byte.
            If IsDesignMode Then Return 1
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the category is 0.
                Return CType(Nothing, Byte)
            Else
                Return LKModelValue.ServiceTypeCategory
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_ServiceTypeCategory_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_ServiceTypeCategory", DscValue) = False Then
                ' Language key "ServiceTypeCategory".
                DscValue = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_ServiceTypeCategory_Visible
    Public ReadOnly Property EventDelegate_ServiceTypeCategory_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Shown in every ViewMode; a category of 0 is not hidden, unlike the
                            ' Integer counts.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_FirstName As String
        Get
            ' Design-mode placeholder; this column comes from the contact row.
            If IsDesignMode Then Return "(FirstName Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.FirstName
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_FirstName_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_FirstName", DscValue) = False Then
                ' Language key "FirstName".
                DscValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_FirstName_Visible
    Public ReadOnly Property EventDelegate_FirstName_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_FirstName")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a first name that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_FirstName = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_LastName As String
        Get
            ' Design-mode placeholder text.
            If IsDesignMode Then Return "(LastName Value)"
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.LastName
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_LastName_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_LastName", DscValue) = False Then
                ' Language key "LastName".
                DscValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_LastName_Visible
    Public ReadOnly Property EventDelegate_LastName_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LastName")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a last name that is Nothing or empty is hidden.
                            VisValue = If(EventDelegate_LastName = "", False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property EventDelegate_BlockAllCommunication As Boolean
        Get
            ' Design mode shows False.
            If IsDesignMode Then Return False
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Without a lookup the flag is False, the same as a contact whose communication is
                ' not blocked.
                Return CType(Nothing, Boolean)
            Else
                Return LKModelValue.BlockAllCommunication
            End If
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_BlockAllCommunication", DscValue) = False Then
                ' Language key "BlockAllCommunication".
                DscValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_BlockAllCommunication_Visible
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A Boolean has no empty state here, so it is shown in every ViewMode
                            ' unless the hook hides it.
                            VisValue = True
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("", "TransValue")>
    Public ReadOnly Property EventDelegate_TransValue As Decimal?
        Get
            ' The Double literal is converted to a Decimal? sample for designers.
            If IsDesignMode Then Return 1.0
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded. The VSEditor attribute names no table for this
                ' value.
                Return Nothing
            Else
                Return LKModelValue.TransValue
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_TransValue", DscValue) = False Then
                ' A Nothing amount passes a null argument to String.Format, which formats it as an
                ' empty string; a value is formatted as currency under CurrentCulture.
                DscValue = String.Format("{0:c}", EventDelegate_TransValue)
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_TransValue_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_TransValue", DscValue) = False Then
                ' Language key "TransValue".
                DscValue = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_TransValue_Visible
    Public ReadOnly Property EventDelegate_TransValue_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_TransValue")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' When the amount is Nothing, the lifted comparison with 0.0 yields
                            ' Nothing, which If treats as not True, so the field is shown. Only a
                            ' real 0 hides it in View mode.
                            VisValue = If(EventDelegate_TransValue = 0.0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ' Code block for joined property 
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property EventDelegate_PaidValue As Decimal?
        Get
            ' Design-mode sample amount.
            If IsDesignMode Then Return 1.0
            Dim LKModelValue As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
            If LKModelValue Is Nothing Then
                ' Nothing when no lookup is loaded.
                Return Nothing
            Else
                Return LKModelValue.PaidValue
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Formatted As String
        Get
            Dim DscValue As String = ""
            If UserGetFormattedValue("EventDelegate_PaidValue", DscValue) = False Then
                ' Nothing formats as an empty string; a value is formatted as currency.
                DscValue = String.Format("{0:c}", EventDelegate_PaidValue)
            End If
            Return DscValue
        End Get
    End Property
    'Recommend adding this Label code for every property in the Viewmodel
    Public ReadOnly Property EventDelegate_PaidValue_Label As String
        Get
            Dim DscValue As String = ""
            If UserGetLabelDsc("EventDelegate_PaidValue", DscValue) = False Then
                ' Language key "PaidValue".
                DscValue = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return DscValue
        End Get
    End Property
    '--------------------------
    'Client Code Block for EventDelegate_PaidValue_Visible
    Public ReadOnly Property EventDelegate_PaidValue_Visible As Boolean
        Get
            ' Allow the Client code to decide if it should show this property
            Dim VisValue As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_PaidValue")
                Case CheckVisibilityEnum.Hide
                    VisValue = False
                Case CheckVisibilityEnum.Show
                    VisValue = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' As with TransValue, Nothing compares to Nothing and the field shows;
                            ' an amount of exactly 0 is hidden in View mode.
                            VisValue = If(EventDelegate_PaidValue = 0.0, False, True)
                        Case Else
                            VisValue = True
                    End Select
                Case Else
                    VisValue = False
            End Select
            Return VisValue
        End Get
    End Property
    ''' <summary>
    ''' Caches the secure storage address. It stays empty until GetSecureURIAsync succeeds, and from
    ''' then on URI returns it as is.
    ''' </summary>
    Private m_URI As String
    Public ReadOnly Property AttachmentNotSupported As String
        Get
            ' Message shown when the evidence cannot be displayed inside the application; it reads
            ' from the language table with an English default.
            Return XperiosLanguage.GetLanguageString("EvidenceNotSupported", "This Evidence type is not viewable in Xperios. Click the folder icon to open the evidence on your computer.")
        End Get
    End Property
    Public ReadOnly Property OpenAttachment_ToolTip As String
        Get
            ' Image, PDF and Text evidence gets the browser wording; every other MediaTypeNo, None
            ' included, gets the open-file wording.
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image, MediaTypeNoEnum.PDF, MediaTypeNoEnum.Text
                    Return XperiosLanguage.GetLanguageString("OpenEvidence_Label", "Open Evidence in Browser")
                Case Else
                    Return XperiosLanguage.GetLanguageString("OpenEvidence_ToolTip", "Open Evidence File")
            End Select
        End Get
    End Property
    Public ReadOnly Property EvidenceIconPath As String
        Get
            ' Maps the media class to an icon resource key. For example "audio/mpeg" gives Audio
            ' and so "AudioIcon", and anything unmatched falls to "Attach".
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image
                    Return "ImageIcon"
                Case MediaTypeNoEnum.Audio
                    Return "AudioIcon"
                Case MediaTypeNoEnum.Video
                    Return "VideoIcon"
                Case MediaTypeNoEnum.Text
                    Return "TextIcon"
                Case MediaTypeNoEnum.PDF
                    Return "PDFIcon"
                Case MediaTypeNoEnum.YouTube
                    Return "YouTubeIcon"
                Case MediaTypeNoEnum.Word
                    ' Word and spreadsheet evidence reuse general-purpose icon keys rather than
                    ' keys ending in "Icon".
                    Return "Word"
                Case MediaTypeNoEnum.Spreadsheet
                    Return "DataImport"
                Case Else
                    Return "Attach"
            End Select
        End Get
    End Property
    Public ReadOnly Property OpenAttachmentIconPath As String
        Get
            ' The same three classes that get the browser tooltip also get the browser icon, so
            ' the tooltip and the icon stay in step.
            Select Case MediaTypeNo
                Case MediaTypeNoEnum.Image, MediaTypeNoEnum.PDF, MediaTypeNoEnum.Text
                    Return "OpenEvidenceImage"
                Case Else
                    Return "OpenAttachment"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MediaType is tested first and LinkURL last, and the first match wins. The prefix tests
    ''' ignore case, so "IMAGE/PNG" is an image. The Contains tests for Word and spreadsheet types
    ''' are case-sensitive. A MediaType of Nothing is read as "", so only the link test can match.
    ''' </summary>
    Public ReadOnly Property MediaTypeNo As MediaTypeNoEnum
        Get
            Dim MediaType As String = If(Me.MediaType, "")
            ' The Length test runs first so that Substring never asks for more characters than
            ' exist. For example "img" is too short and falls through, while "Image/jpeg"
            ' lowercases to "image" and matches.
            If MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "image" Then
                Return MediaTypeNoEnum.Image
            ElseIf MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "audio" Then
                Return MediaTypeNoEnum.Audio
            ElseIf MediaType.Length >= 5 AndAlso MediaType.Substring(0, 5).ToLower = "video" Then
                Return MediaTypeNoEnum.Video
            ElseIf MediaType.Length >= 4 AndAlso MediaType.Substring(0, 4).ToLower = "text" Then
                Return MediaTypeNoEnum.Text
            ElseIf MediaType.ToLower = "application/pdf" Then
                Return MediaTypeNoEnum.PDF
            ElseIf MediaType.Contains(".doc") OrElse MediaType.Contains("officedocument.word") Then
                Return MediaTypeNoEnum.Word
            ElseIf MediaType.Contains(".xls") OrElse MediaType.Contains("officedocument.spre") Then
                Return MediaTypeNoEnum.Spreadsheet
            ElseIf LinkURL <> "" AndAlso LinkURL.ToLower.IndexOf("youtube") <> 0 Then
                Return MediaTypeNoEnum.YouTube
            Else
                Return MediaTypeNoEnum.None
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns a stored YouTube link into an embed address with autoplay, and returns the link
    ''' unchanged for anything else. Any exception, including LinkURL being Nothing, makes it return
    ''' LinkURL.
    ''' </summary>
    Public Function GetYoutubeURI() As String
        Try
            ' The long-form branch takes the text after the first "=". For example a link ending
            ' "watch?v=abc&t=10" gives "abc&t=10", which is then cut at "&" to "abc".
            If LinkURL.Contains("youtube") Then
                'Format:= Http://www.youtube.com/watch?v=oJNeKkci5Zg&hl=en_US&fs=1
                Dim tempStr As String = LinkURL.Substring(LinkURL.IndexOf("=") + 1)
                ' The cut at "&" removes trailing query parameters, so only the video key is left.
                If tempStr.Contains("&") Then
                    tempStr = tempStr.Split("&"c)(0)
                End If
                ' The key is put into the embed path, with autoplay on and related videos off.
                Return "https://www.youtube.com/embed/" + tempStr + "?&autoplay=1&rel=0"
            ElseIf LinkURL.Contains("youtu.be") Then
                'Format:= http://youtu.be/oJNeKkci5Zg
                Dim tempStr As String = LinkURL.Substring(LinkURL.LastIndexOf("/") + 1)
                ' The short-link branch takes the text after the last "/", then cuts at "?". For
                ' example a path ending "/abc?t=5" gives "abc".
                If tempStr.Contains("?") Then
                    tempStr = tempStr.Split("?"c)(0)
                End If
                ' Builds the same embed address as the long-form branch.
                Return "https://www.youtube.com/embed/" + tempStr + "?&autoplay=1&rel=0"
            Else
                ' Links that mention neither host come back untouched.
                Return LinkURL
            End If
        Catch ex As Exception
            ' Substring and Contains failures all end here, so callers get the raw link rather
            ' than an exception.
            Return LinkURL
        End Try
    End Function
    ''' <summary>
    ''' Derives a file extension from MediaTypeNo and MediaType. For example "image/png" gives
    ''' ".png". A Word type in the Office format gives ".docx", and one matched through ".doc"
    ''' returns MediaType itself.
    ''' </summary>
    Private Function GetExtension() As String
        Select Case MediaTypeNo
            Case MediaTypeNoEnum.Image, MediaTypeNoEnum.Audio, MediaTypeNoEnum.Video, MediaTypeNoEnum.PDF
                ' For image, audio, video and PDF the part after the first "/" is taken. With no
                ' "/", IndexOf gives -1 and the whole string is used.
                Dim PosStart As Integer = MediaType.IndexOf("/")
                Dim Ext As String = MediaType.Substring(PosStart + 1)
                ' A dot is added when the subtype lacks one. A subtype that already begins with
                ' "." returns "".
                If Ext(0) <> "." Then Return ("." + Ext)
                Return ""
            Case MediaTypeNoEnum.Word
                ' The Office word-processing type maps to ".docx"; otherwise MediaType is returned
                ' as it stands.
                If MediaType.Contains("officedocument.word") Then
                    Return ".docx"
                Else
                    Return MediaType
                End If
            Case MediaTypeNoEnum.Spreadsheet
                ' The Office spreadsheet type maps to ".xlsx"; otherwise MediaType is returned as
                ' it stands.
                If MediaType.Contains("officedocument.spre") Then
                    Return ".xlsx"
                Else
                    Return MediaType
                End If
            Case Else
                ' None, Text and YouTube give no extension.
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Handles the "OpenAttachment" command and passes every other parameter to the base class.
    ''' CStr makes a Nothing parameter "", which matches no case here and goes to the base.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "OpenAttachment"
                ' A stored link takes priority. Only when LinkURL is empty or Nothing is the
                ' secure storage address fetched.
                If LinkURL <> "" Then
                    ' Only absolute http or https addresses are handed to the shell; any other
                    ' text in LinkURL is ignored and nothing opens.
                    If IsWebAddress(LinkURL) Then
                        ' UseShellExecute makes the operating system open the address with its
                        ' default handler, such as the browser.
                        Dim ExtProcessStartInfo = New ProcessStartInfo(LinkURL) With {.UseShellExecute = True}
                        Process.Start(ExtProcessStartInfo)
                    End If
                Else
                    ' The file path is awaited, so a failure while fetching the secure address or
                    ' opening the file reaches the caller of this command.
                    Await Task.Run(Async Function()
                                 Await OpenAttachmentAsync()
                             End Function)
                End If
                ' The reply is True in both branches, including when the link was not a web
                ' address and nothing opened.
                Return New CommandReplyContext(True)
            Case Else
                ' Unknown commands are awaited through the base implementation, and its reply is
                ' returned unchanged.
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function
    ''' <summary>
    ''' Asks AzureBlobManagerProxy for a secure address to this evidence. The path is built from the
    ''' attachments account, the current customer number, "ApplicationEvidence" and the
    ''' EventEvidence key, together with the argument 60. Only a successful reply changes m_URI.
    ''' </summary>
    Private Async Function GetSecureURIAsync() As Task
        ' The customer number comes from XperiosViewModel.CurrentCustomerModel, so that model has
        ' to be set before this runs.
        Dim ServerURIReply As ServerURIReplyContext = Await New AzureBlobManagerProxy() _
                                               .GetContainerSecureURIAsync(AzureStoreAccountEnum.Attachments, XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString, "ApplicationEvidence", EventEvidence.ToString, 60)
        ' On failure m_URI keeps its old value and no notification is raised, so URI starts a new
        ' fetch on its next read.
        If ServerURIReply.Success Then
            m_URI = ServerURIReply.URI.ToString
            ' The notification makes bindings read URI again; they now get the cached address,
            ' where the first read returned Nothing.
            RaisePropertyChanged("URI")
        End If
    End Function
    ''' <summary>
    ''' Makes sure a secure address is present, then opens it in the default handler. Nothing opens
    ''' if the address is still empty or is not http or https.
    ''' </summary>
    Private Async Function OpenAttachmentAsync() As Task
        ' Reading URI while m_URI is empty can itself start a background fetch; this line then
        ' awaits its own fetch, so two requests may run and each successful one stores its result.
        If URI = "" Then Await GetSecureURIAsync()
        ' URI is read again after the await. For None media it is "" and nothing opens; for
        ' YouTube it is the embed address built by GetYoutubeURI.
        If URI <> "" AndAlso IsWebAddress(URI) Then
            Dim ExtProcessStartInfo = New ProcessStartInfo(URI) With {.UseShellExecute = True}
            Process.Start(ExtProcessStartInfo)
        End If
    End Function
    ''' <summary>
    ''' True only for an absolute address whose scheme is http or https. Relative paths, file paths
    ''' and other schemes give False.
    ''' </summary>
    Private Shared Function IsWebAddress(Address As String) As Boolean
        Dim ParsedUri As Uri = Nothing
        ' TryCreate fails without throwing on bad text, so the scheme is only checked when parsing
        ' succeeded.
        Return System.Uri.TryCreate(Address, UriKind.Absolute, ParsedUri) AndAlso
               (ParsedUri.Scheme = System.Uri.UriSchemeHttp OrElse ParsedUri.Scheme = System.Uri.UriSchemeHttps)
    End Function
    ''' <summary>
    ''' Loads the full model only when none is present; an item that already has one returns a fresh
    ''' ServerReplyContext without calling the server.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' With no model, EventEvidence falls back to the lookup's "ID" column, which is the key
        ' GetItemAsync uses.
        If ItemModel Is Nothing Then Return Await GetItemAsync()
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Loads using this item's own key, passing the dependants mask on.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' EventEvidence is read here, so the model's key, or the lookup ID when no model exists,
        ' decides which record is fetched.
        Return Await GetItemAsync(EventEvidence, IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Fetches the record by ID and loads it into this view model. A successful call with no record
    ''' is turned into a failure carrying a not-found message.
    ''' </summary>
    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before UpdateRequiredAsync runs, so that check and later steps can
        ' see which dependants were asked for.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a fresh reply comes back and ItemModel is left as it was.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' A stand-alone item has no collection to load lookups for it, so it loads them itself;
        ' LoadLookupsAsync here only sets the flag.
        If ParentCollection Is Nothing Then
            Dim ThisVM As EventEvidenceViewModel = Me
            ThisVM.LookupsLoaded = Await ThisVM.LoadLookupsAsync()
        End If
        ' Add any other LK data needed by this collection
        BeforeGetItem()
        ' Create a server prox. Note the control settings for Master Use
        Dim EventEvidenceProxy As EventEvidenceProxy = New EventEvidenceProxy(UseMaster, False)
        'Get a IBaseModel of the item to view
        Dim GetReply As ServerModelReplyContext(Of EventEvidenceModel) = Await EventEvidenceProxy.GetEventEvidenceModelAsync(ID)
        ' A failed proxy call skips every loading step and goes straight to the final conversion,
        ' so its error reaches the caller.
        If GetReply.Success Then
            ' Now load the Model dat into this ViewModel if found
            If GetReply.Model Is Nothing Then
                ' The reply is turned into a failure before conversion, so callers can tell a
                ' missing record from a successful load.
                GetReply.ResultInformation = ""
                GetReply.Success = False
                GetReply.ErrorContext = New ErrorContext($"EventEvidence with ID {ID.ToString} not found")
                Return GetReply.ToServerReplyContext()
            End If
            ' The model is assigned before linked tables and the after-load hook run, so both see
            ' the new data.
            ItemModel = GetReply.Model
            ' Linked-table loading returns a fresh context in this class; a failure from it would
            ' stop the load before AfterGetItemAsync.
            Dim LKLoadReply As ServerReplyContext = Await LoadLinkedTablesAsync()
            If LKLoadReply.Success = False Then Return LKLoadReply
            ' The after-load hook's failure is returned as is, and Modified keeps whatever it held
            ' before.
            Dim ASYNCReply2 As ServerReplyContext = Await AfterGetItemAsync()
            If ASYNCReply2.Success = False Then Return ASYNCReply2
            ' At this point all data is stored in the Model so we no longer need the Model collection
            Modified = False
        End If
        ' Reached after a successful load, where Modified has just been cleared so the load does
        ' not count as an edit, or when the proxy call failed.
        Return GetReply.ToServerReplyContext()
    End Function
    ''' <summary>
    ''' No linked tables are fetched for this item; a fresh reply is returned.
    ''' </summary>
    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' The override used by GetItemAsync; it likewise loads nothing and returns a fresh reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function
    ' This is the TRUE overload to the hidden base Item save routine
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' First call the user defined code to set any values before saving
        Dim ASREPLY As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        ' A failing BeforeUpdateUserCodeAsync stops the save before the proxy is called, and its
        ' reply is what the caller receives.
        If ASREPLY.Success Then
            ' Create a server prox. Note the control settings for Master Use
            Dim EventEvidenceProxy As EventEvidenceProxy = New EventEvidenceProxy(UseMaster, False)
            ' First save the actual Model with its data to the Model collection, need to check if update or Add
            ASREPLY = Await EventEvidenceProxy.UpdateEventEvidenceModelAsync(ItemModel)
            ' Only after the model update succeeds do the after-update hook and the sync mirror
            ' run.
            If ASREPLY.Success Then
                ' The after-update hook's reply replaces the update reply, so the caller sees the
                ' hook's result.
                ASREPLY = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared and the sync copy is written only when the after-update hook
                ' succeeds. UpdateLKDataAsync returns no reply, so the result handed back does not
                ' reflect it.
                If ASREPLY.Success Then
                    ' You have to manually ensure the view model does not reload its data fron the db after an update
                    Modified = False
                    ' Save all data from this ViewModel and its owned collections
                    Await UpdateLKDataAsync(EventEvidenceProxy)
                End If
            End If
        End If
        ' Returns the first failing reply, or the after-update reply when every step succeeded.
        Return ASREPLY
    End Function
    ''' <summary>
    ''' Mirrors the saved item to the sync store. Added or modified items are sent as a fresh model,
    ''' deleted ones by key, and items in neither state send nothing. ItemModel must be set, since
    ''' both of its state flags are read.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(EventEvidenceProxy As EventEvidenceProxy) As Task
        ' The added-or-modified test comes first, so an item flagged both ways is sent as an
        ' update, not a delete.
        If ItemModel.WasAddedOrModified = True Then
            ' The seven fields are copied through this view model's getters, which read ItemModel
            ' here, into a new EventEvidenceModel so that the sync call gets a separate object.
            Dim EventEvidenceM = New EventEvidenceModel With {
                        .EventEvidence = EventEvidence,
                        .EventDelegate = EventDelegate,
                        .EventEvidenceDsc = EventEvidenceDsc,
                        .MediaType = MediaType,
                        .FileExtension = FileExtension,
                        .LinkURL = LinkURL,
                        .DateEvidenceProvided = DateEvidenceProvided
                        }
            ' Now save it to the Model
            Await EventEvidenceProxy.UpdateEventEvidenceToSyncAsync(True, EventEvidenceM)
        Else
            ' Check if we have to delete the LK Data Item
            If ItemModel.WasDeleted = True Then
                ' Now save it to the Model
                Await EventEvidenceProxy.DeleteEventEvidenceToSyncAsync(True, EventEvidence)
            End If
        End If
    End Function
    ' Function to create an event to Load the LK when needed
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
    ' Note that all view models have to implement in
    Public Async Function EnsureEventDelegate_EventDelegateLKLoadedAsync() As Task
        ' On failure the lookup stays as it was.
        Dim LKReply As ServerLKModelReplyContext(Of LKEventDelegateModel) = Await (New EventDelegateProxy).EventDelegateLookupItemAsync(EventDelegate)
        ' On success a new lookup view model wraps the fetched row, and every EventDelegate_
        ' joined property reads from it. The fetch uses the current EventDelegate key, so it has
        ' to run again after that key changes.
        If LKReply.Success = True Then EventDelegate_EventDelegateLK = New LKEventDelegateViewModel With {.LKEventDelegateModel = LKReply.Model}
    End Function
    ''' <summary>
    ''' Gives the address to open or embed. For None media it is "", for YouTube it is the embed
    ''' address, and otherwise the cached secure address, which is fetched in the background when
    ''' missing.
    ''' </summary>
    Public ReadOnly Property URI As String
        Get
            ' Visual Basic's = treats Nothing as "", so both an unset and an empty cache take this
            ' branch.
            If m_URI = "" Then
                Select Case MediaTypeNo
                    Case MediaTypeNoEnum.None
                        Return ""
                    ' The YouTube address is built again on each read and never cached in m_URI.
                    Case MediaTypeNoEnum.YouTube
                        Return GetYoutubeURI()
                    Case Else
                        ' The fetch is started and not awaited, so the getter returns at once.
                        ' Each read while the cache is empty starts another fetch.
                        Task.Run(Async Function()
                                     Await GetSecureURIAsync()
                                 End Function)
                        ' Nothing is returned until the fetch finishes; GetSecureURIAsync then
                        ' raises "URI" and bindings read the cached value.
                        Return Nothing
                End Select
            End If
            ' Once m_URI holds a value it is returned for every later read, even if MediaType or
            ' LinkURL change afterwards.
            Return m_URI
        End Get
    End Property
End Class
