' Presents one Activity_SelectSummaryByContactModel record to a bound view as a list item, and
' each column it exposes reads and writes that record directly. Each value property is paired with
' label, tooltip and visibility properties, and date and nullable-Guid columns also get display
' text or a checkbox toggle. Labels and tooltips prefer the user's own settings over the language
' table. A non-Nothing write takes one fixed path: the old value is read, ChangePropertyValue
' stores the new one, change events are raised, the record, the item and an attached parent are
' flagged modified, and PropertyModified logs the edit. The constructor links the parent
' collection that ParentCollection and RootViewModel rely on, and in design mode the value getters
' return sample values instead of touching a record.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' List-item view model over one Activity_SelectSummaryByContactModel. Each field follows the
''' same shape. A value property reads and writes the model. A _Label and a _ToolTip prefer
''' user-defined text over the language table. A _Visible rule decides whether the field shows.
''' Date fields add a _Formatted text, and nullable fields add an _IsChecked toggle.
''' </summary>
Public Class Activity_SelectSummaryByContactViewModel
   Inherits ListItemBaseViewModel

#Region "View Model Specific Properties"

#End Region

#Region "viewmodel"
   ''' <summary>
   ''' Exposes the base ParentListCollection typed as this item's own collection. It is Nothing
   ''' until the constructor links a parent, and always Nothing in design mode.
   ''' </summary>
   Public Overloads ReadOnly Property ParentCollection As Activity_SelectSummaryByContactViewModelCollection
      Get
         ' The getter hands back the base ParentListCollection under this typed name. It holds
         ' exactly what the constructor stored, so the setters and RootViewModel all see the same
         ' collection object.
         Return ParentListCollection
      End Get
   End Property

#End Region

   ''' <summary>
   ''' Typed view of ItemModelBase. Assigning it swaps the backing model without raising any
   ''' change notification or marking anything modified.
   ''' </summary>
   Public Overloads Property ItemModel As Models.Activity_SelectSummaryByContactModel
      Get
         ' Every field getter and setter in this class reaches the record only through this
         ' property. After the model is swapped, each of them reads and writes the new record, but
         ' bound views keep showing the old values until a later change event makes them read
         ' again.
         Return ItemModelBase
      End Get
      Set(value As Models.Activity_SelectSummaryByContactModel)
         ' Assigning Nothing is accepted. After that, each value getter returns the default of its
         ' type and each setter returns without storing, raising, flagging or logging anything.
         ItemModelBase = value
      End Set
   End Property

   ''' <summary>
   ''' A nullable Guid column. AcademicYear_IsChecked and AcademicYear_Visible both decide from
   ''' whether the getter below returns Nothing, so anything that changes what this getter returns
   ''' also changes what those two report.
   ''' </summary>
   <VSEditor("", "AcademicYear")>
   Public Property AcademicYear As Guid?
      Get
         ' In design mode a fixed sample value is returned and the model is never read.
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            ' Without a model the value reads as Nothing, so in edit mode the field is hidden
            ' and AcademicYear_IsChecked reads as unchecked.
            If ItemModel IsNot Nothing Then
               ' The HasValue test does not alter the result. A set value is returned unchanged
               ' and an empty one comes back as Nothing from either branch, so the getter yields
               ' exactly what the record holds.
               If ItemModel.AcademicYear.HasValue Then
                  Return ItemModel.AcademicYear
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         ' Every setter follows the same order. It keeps the previous model value, applies the
         ' change, notifies the UI, marks the model, item and parent as modified, and then
         ' records the change with the previous value.
         Dim o As Guid? = Nothing
         ' With no model, the whole set is skipped. Nothing is stored, raised or marked
         ' modified.
         If ItemModel IsNot Nothing Then
            ' The old value must be read before ChangePropertyValue writes the new one,
            ' otherwise PropertyModified would receive the new value as the old.
            o = ItemModel.AcademicYear
            ' Change notifications fire only when ChangePropertyValue reports a change.
            ' AcademicYear_Visible is raised too, because its edit-mode rule depends on whether
            ' the value is Nothing.
            If ChangePropertyValue(Of Guid?)(ItemModel.AcademicYear, value, "AcademicYear") Then
               RaisePropertyChanged("AcademicYear")
               RaisePropertyChanged("AcademicYear_Visible")
            End If
            ' The model, item and parent are marked modified on every call with a model
            ' present, even when the value did not change. Only the notifications above depend
            ' on a real change.
            ItemModel.MarkAsModified()
            ' The parent list is flagged only for attached items. A detached item changes only
            ' itself and its model.
            If Attached Then ParentCollection.Modified = True
            ' The constructor sets Attached to True only after it has stored ParentListCollection,
            ' so for items built there the parent flag just above finds a linked collection. The
            ' item's own Modified flag below is set whether or not the item is attached.
            Modified = True
            ' Runs last so that it sees the value already stored in the model. It receives the
            ' value held before this call.
            PropertyModified(Of Guid?)("AcademicYear", o, True)
         End If
      End Set
   End Property
   ''' <summary>
   ''' Uses the user's own label description when one exists, otherwise the language string for
   ''' "AcademicYear", with "Academic Year" as the fallback text.
   ''' </summary>
   Public ReadOnly Property AcademicYear_Label() As String
      Get
         Dim v = ""
         ' UserGetLabelDsc fills v by reference and returns False when the user has no label
         ' defined.
         If UserGetLabelDsc("AcademicYear", v) = False Then
            ' The same literal "AcademicYear" is used for the user label, the user visibility
            ' setting, the user tooltip, the name given to ChangePropertyValue and the
            ' PropertyModified entry. Renaming the column means updating each of these strings
            ' together. The second argument is used only when the language table has no entry for
            ' the key.
            v = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
         End If
         ' When UserGetLabelDsc reports True, whatever it placed in v is returned untouched, blank
         ' text included. Only a False result brings in the language table. The tooltips below
         ' differ, because they also fall back when the user text is blank.
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether AcademicYear holds a value. Binding this to a checkbox lets the UI show an
   ''' empty nullable field as unchecked.
   ''' </summary>
   Public Property AcademicYear_IsChecked() As Boolean
      Get
         ' Reads through the AcademicYear getter rather than the record. It is therefore True in
         ' design mode, where a sample value is returned, and False when no model is set.
         Return AcademicYear IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the checked state before the assignment below, so PropertyModified is given
         ' the previous state.
         Dim v = AcademicYear IsNot Nothing
         If value = False Then
            AcademicYear = Nothing
         Else
            AcademicYear = Nothing
         End If
         ' The checkbox and visibility are raised here unconditionally. The AcademicYear setter
         ' raises them only when the value actually changes.
         RaisePropertyChanged("AcademicYear_IsChecked")
         RaisePropertyChanged("AcademicYear_Visible")
         ' Logged under its own name with the prior checked state, separate from the
         ' AcademicYear entry the assignment itself records.
         PropertyModified(Of Boolean)("AcademicYear_IsChecked", v, True)
      End Set
   End Property
   ''' <summary>
   ''' This file raises AcademicYear_Visible only from the AcademicYear setter, on a real change,
   ''' and from the AcademicYear_IsChecked setter. A switch of ViewMode or of the user's visibility
   ''' setting is not followed by a change event from this class.
   ''' </summary>
   Public ReadOnly Property AcademicYear_Visible() As Boolean
      Get
         ' A user setting of Hide or Show decides alone. Only Notspecified falls through to the
         ' view-mode rule, and any other value hides the field.
         Select Case UserCodeCheckVisibility("AcademicYear")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' Under Notspecified, edit mode shows the field only when it has a value. Every
               ' other view mode always shows it.
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' Trace: with the user setting Notspecified, ViewMode ENTEDITMODE and a
                     ' record whose AcademicYear is empty, this branch returns False. The same
                     ' record in any other view mode returns True, and a user setting of Show
                     ' returns True even while the value is empty.
                     If AcademicYear Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            ' Any visibility value other than the three named ones hides the field.
            Case Else
               Return False
         End Select
      End Get
   End Property
   ''' <summary>
   ''' An empty user tooltip falls back to the language table, so a user cannot set an empty
   ''' tooltip through this property.
   ''' </summary>
   Public ReadOnly Property AcademicYear_ToolTip() As String
      Get
         ' The user tooltip is looked up on every read, with no caching. A change to the user's
         ' definitions therefore takes effect the next time a binding reads this property.
         Dim a As String = UserDefinedToolTip("AcademicYear")
         ' In VB, comparing a String with "" is also True for Nothing. Both a missing and a blank
         ' user tooltip therefore fall through to the language table.
         If a = "" Then
            ' The table key carries a _ToolTip suffix while the label uses the bare column name,
            ' so the two texts are separate entries. With neither a user tooltip nor a table
            ' entry, the result is "Enter Academic Year".
            a = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' Integer column. 0 is both what the getter returns with no model and what the edit-mode
   ''' visibility rule treats as empty, so a stored 0 and a missing model look the same to a bound
   ''' view.
   ''' </summary>
   <VSEditor("", "AcademicYearNo")>
   Public Property AcademicYearNo As Integer
      Get
         ' Bootstrapper.IsDesignMode is checked on each read rather than held in the item, so
         ' every value getter decides between sample and record at the moment it is called.
         If Bootstrapper.IsDesignMode Then
            ' The design sample is nonzero, so in design mode the column does not read as the 0
            ' that the no-model path returns below.
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               ' The record's number is returned as stored, negatives included. Neither this
               ' getter nor the setter below limits the range.
               Return ItemModel.AcademicYearNo
            Else
               ' With no model this returns 0, the value of Nothing for an Integer.
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         ' Nothing for an Integer is 0, so without a model the previous value stays 0.
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            ' Captured before ChangePropertyValue runs, so the log receives the prior number. For
            ' example, changing 3 to 4 records 3 as the previous value.
            o = ItemModel.AcademicYearNo
            ' Only AcademicYearNo is raised here. AcademicYearNo_Visible, which depends on a
            ' zero check, is not notified by this setter.
            If ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
               RaisePropertyChanged("AcademicYearNo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Called even when ChangePropertyValue found nothing to change. Writing 4 over a
            ' stored 4 still marks everything modified and logs AcademicYearNo with 4 as the
            ' previous value.
            PropertyModified(Of Integer)("AcademicYearNo", o, True)
         End If
      End Set
   End Property
   ''' <summary>
   ''' No change event for any _Label name is raised in this file. A label reflects the user setting
   ''' or language table as they stood when the binding last read it, so a language switch shows
   ''' only when the view reads again.
   ''' </summary>
   Public ReadOnly Property AcademicYearNo_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("AcademicYearNo", v) = False Then
            v = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property AcademicYearNo_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AcademicYearNo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' Comparing an Integer with Nothing compares it with 0. A real value of 0
                     ' therefore counts as empty and hides the field in edit mode.
                     If AcademicYearNo = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   ''' <summary>
   ''' Follows the AcademicYear_ToolTip rule. No _ToolTip name is raised anywhere in this file, so
   ''' the displayed text stays as the binding last read it.
   ''' </summary>
   Public ReadOnly Property AcademicYearNo_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("AcademicYearNo")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
         End If
         Return a
      End Get
   End Property
   ''' <summary>
   ''' Display text for AcceptedDate. A user-defined formatted value wins; otherwise a set date
   ''' is formatted, and no date gives an empty string.
   ''' </summary>
   Public ReadOnly Property AcceptedDate_Formatted() As String
      Get
         Dim v = ""
         ' UserGetFormattedValue gets the first say. When it reports True, its text in v is used
         ' as is, and the date is not formatted even if AcceptedDate holds a value.
         If UserGetFormattedValue("AcceptedDate", v) = False Then
            ' HasValue is tested on the getter's result, not on the record. In design mode the
            ' fixed sample date is therefore formatted, and with no model the text stays blank.
            If AcceptedDate.HasValue Then
               ' Uses the UI culture, not the formatting culture, for the month name. For
               ' example, the design-mode value 1 Jan 2000 shows as "01-Jan-00" under an
               ' English UI culture.
               v = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
            End If
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Nullable date. The model's Nothing is passed through as Nothing.
   ''' </summary>
   <VSEditor("", "AcceptedDate")>
   Public Property AcceptedDate As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            ' Because a date comes back in design mode, AcceptedDate_IsChecked reads True there
            ' and AcceptedDate_Formatted has a date to format, unless the user formatting step
            ' supplies its own text.
            Return CDate("01-Jan-2000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.AcceptedDate.HasValue Then
                  Return ItemModel.AcceptedDate
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Date?)
         Dim o As Date? = Nothing
         If ItemModel IsNot Nothing Then
            ' o keeps the stored date, which may be Nothing. For example, checking the box on an
            ' empty field stores today's date and logs AcceptedDate with Nothing as the previous
            ' value.
            o = ItemModel.AcceptedDate
            ' A change also refreshes AcceptedDate_Formatted and AcceptedDate_Visible, since
            ' both are derived from this value.
            If ChangePropertyValue(Of Date?)(ItemModel.AcceptedDate, value, "AcceptedDate") Then
               RaisePropertyChanged("AcceptedDate")
               RaisePropertyChanged("AcceptedDate_Formatted")
               RaisePropertyChanged("AcceptedDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("AcceptedDate", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property AcceptedDate_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("AcceptedDate", v) = False Then
            v = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Unchecking clears AcceptedDate. Checking fills it with today's date at midnight, so the
   ''' date picker starts from a usable value.
   ''' </summary>
   Public Property AcceptedDate_IsChecked() As Boolean
      Get
         ' The AcceptedDate setter raises _Formatted and _Visible on a change but not this name.
         ' AcceptedDate_IsChecked is therefore raised only when the change comes through the
         ' setter below.
         Return AcceptedDate IsNot Nothing
      End Get
      Set(value As Boolean)
         Dim v = AcceptedDate IsNot Nothing
         If value = False Then
            ' Trace when unchecking a set date. The AcceptedDate setter stores Nothing, raises
            ' AcceptedDate, _Formatted and _Visible, flags the record, the item and an attached
            ' parent, and logs the old date. Only then does this setter raise _IsChecked and
            ' _Visible again and log True as the previous checked state.
            AcceptedDate = Nothing
         Else
            ' Date.Now.Date drops the time part. For example, 14:30 on a given day becomes
            ' 00:00 on that same day.
            AcceptedDate = Date.Now.Date
         End If
         RaisePropertyChanged("AcceptedDate_IsChecked")
         RaisePropertyChanged("AcceptedDate_Visible")
         PropertyModified(Of Boolean)("AcceptedDate_IsChecked", v, True)
      End Set
   End Property
   ''' <summary>
   ''' Same rule as the other fields. Under Notspecified, edit mode hides the field while
   ''' AcceptedDate is Nothing.
   ''' </summary>
   Public ReadOnly Property AcceptedDate_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AcceptedDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' With a model present, under Notspecified in edit mode, unchecking
                     ' AcceptedDate_IsChecked turns this to False. Checking it turns this to True,
                     ' because a date is then stored.
                     If AcceptedDate Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property AcceptedDate_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("AcceptedDate")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("AcceptedDate_ToolTip", "Enter Accepted Date")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' The MaxLength given to the editor attribute is the only length rule in this file. The
   ''' setter below does not check it.
   ''' </summary>
   <VSEditor("", "ActivityDsc", MaxLength:=123)>
   Public Property ActivityDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            ' Design mode shows a placeholder built from the column name. If ActivityDsc_Visible
            ' reaches its edit-mode check in design mode, it therefore finds non-blank text.
            Return "(ActivityDsc Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ActivityDsc
            Else
               ' Without a model this returns Nothing. The visibility check below treats that
               ' the same as an empty string.
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored outright. The model is not touched, nothing is marked
         ' modified, and no change is logged. An empty string is stored.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               ' o holds the stored text before the write. Replacing "A" with "AB" logs "A" as the
               ' previous value, and if the record held Nothing, Nothing is logged.
               o = ItemModel.ActivityDsc
               ' A change also raises ActivityDsc_Visible, because edit-mode visibility depends
               ' on the text being empty.
               If ChangePropertyValue(Of String)(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                  RaisePropertyChanged("ActivityDsc")
                  RaisePropertyChanged("ActivityDsc_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("ActivityDsc", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property ActivityDsc_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ActivityDsc", v) = False Then
            ' The fallback label is "Activity", not the property name split into words.
            v = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property ActivityDsc_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ActivityDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' In VB, comparing a string with "" is True for Nothing as well as for an
                     ' empty string, so both hide the field in edit mode.
                     If ActivityDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ActivityDsc_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ActivityDsc")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
         End If
         Return a
      End Get
   End Property
   ''' <summary>
   ''' Same formatting rule as AcceptedDate_Formatted, applied to ActivityEndDate.
   ''' </summary>
   Public ReadOnly Property ActivityEndDate_Formatted() As String
      Get
         ' The text is built on each read from the current UI culture. Only the ActivityEndDate
         ' setter raises this name, so a culture change alone leaves the displayed text as it was
         ' last read.
         Dim v = ""
         If UserGetFormattedValue("ActivityEndDate", v) = False Then
            If ActivityEndDate.HasValue Then
               ' The Date? argument boxes to its underlying Date, because HasValue was just
               ' checked, so the dd-MMM-yy pattern applies. The yy part keeps only two year
               ' digits, so years a century apart format alike.
               v = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityEndDate)
            End If
         End If
         Return v
      End Get
   End Property
   <VSEditor("", "ActivityEndDate")>
   Public Property ActivityEndDate As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.ActivityEndDate.HasValue Then
                  Return ItemModel.ActivityEndDate
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Date?)
         Dim o As Date? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ActivityEndDate
            If ChangePropertyValue(Of Date?)(ItemModel.ActivityEndDate, value, "ActivityEndDate") Then
               RaisePropertyChanged("ActivityEndDate")
               RaisePropertyChanged("ActivityEndDate_Formatted")
               RaisePropertyChanged("ActivityEndDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("ActivityEndDate", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ActivityEndDate_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ActivityEndDate", v) = False Then
            v = XperiosLanguage.GetLanguageString("ActivityEndDate", "Activity End Date")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Same toggle as AcceptedDate_IsChecked. Checking sets today's date with no time part.
   ''' </summary>
   Public Property ActivityEndDate_IsChecked() As Boolean
      Get
         Return ActivityEndDate IsNot Nothing
      End Get
      Set(value As Boolean)
         Dim v = ActivityEndDate IsNot Nothing
         If value = False Then
            ActivityEndDate = Nothing
         Else
            ' Date.Now is local time, so the stored value is local midnight of the current local
            ' day. Just before local midnight it is still that day, even if UTC has already moved
            ' on.
            ActivityEndDate = Date.Now.Date
         End If
         RaisePropertyChanged("ActivityEndDate_IsChecked")
         RaisePropertyChanged("ActivityEndDate_Visible")
         PropertyModified(Of Boolean)("ActivityEndDate_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property ActivityEndDate_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ActivityEndDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' Clearing ActivityEndDate hides only this field in edit mode.
                     ' ActivityStartDate and the other date columns are judged separately, and no
                     ' rule in this class compares an end date with a start date.
                     If ActivityEndDate Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ActivityEndDate_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ActivityEndDate")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ActivityEndDate_ToolTip", "Enter Activity End Date")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' Non-nullable Guid. There is no _IsChecked toggle, and its visibility rule has no empty
   ''' case.
   ''' </summary>
   <VSEditor("", "ActivityID")>
   Public Property ActivityID As Guid
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               ' There is no HasValue branch here, unlike the nullable Guid columns. The getter's
               ' result is always a Guid, so ActivityID_Visible has no emptiness to test.
               Return ItemModel.ActivityID
            Else
               ' Without a model this returns Nothing converted to Guid, which is Guid.Empty.
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid)
         ' Nothing for a Guid is Guid.Empty, so without a model the previous value stays
         ' Guid.Empty.
         Dim o As Guid = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ActivityID
            If ChangePropertyValue(Of Guid)(ItemModel.ActivityID, value, "ActivityID") Then
               RaisePropertyChanged("ActivityID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Logged with the Guid type argument, matching this non-nullable column, whereas the
            ' nullable Guid columns log with Guid?.
            PropertyModified(Of Guid)("ActivityID", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ActivityID_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ActivityID", v) = False Then
            v = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property ActivityID_Visible() As Boolean
      Get
         ' The user setting is consulted first, as in every _Visible property of this class. Only
         ' the Notspecified branch differs here, because it has no emptiness test.
         Select Case UserCodeCheckVisibility("ActivityID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' The inner Select has no statements in either branch, so under Notspecified the
               ' field is shown in every view mode.
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                  Case Else
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ActivityID_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ActivityID")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
         End If
         Return a
      End Get
   End Property
   ''' <summary>
   ''' Same formatting rule as AcceptedDate_Formatted, applied to ActivityStartDate.
   ''' </summary>
   Public ReadOnly Property ActivityStartDate_Formatted() As String
      Get
         Dim v = ""
         If UserGetFormattedValue("ActivityStartDate", v) = False Then
            If ActivityStartDate.HasValue Then
               v = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityStartDate)
            End If
         End If
         Return v
      End Get
   End Property
   <VSEditor("", "ActivityStartDate")>
   Public Property ActivityStartDate As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.ActivityStartDate.HasValue Then
                  Return ItemModel.ActivityStartDate
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Date?)
         Dim o As Date? = Nothing
         If ItemModel IsNot Nothing Then
            ' A start-date change raises ActivityStartDate, its _Formatted and its _Visible, but
            ' none of ActivityEndDate's names. Each date column's notifications stay within its
            ' own names.
            o = ItemModel.ActivityStartDate
            If ChangePropertyValue(Of Date?)(ItemModel.ActivityStartDate, value, "ActivityStartDate") Then
               RaisePropertyChanged("ActivityStartDate")
               RaisePropertyChanged("ActivityStartDate_Formatted")
               RaisePropertyChanged("ActivityStartDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("ActivityStartDate", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ActivityStartDate_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ActivityStartDate", v) = False Then
            v = XperiosLanguage.GetLanguageString("ActivityStartDate", "Activity Start Date")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Same toggle as AcceptedDate_IsChecked. Checking sets today's date with no time part.
   ''' </summary>
   Public Property ActivityStartDate_IsChecked() As Boolean
      Get
         Return ActivityStartDate IsNot Nothing
      End Get
      Set(value As Boolean)
         Dim v = ActivityStartDate IsNot Nothing
         If value = False Then
            ActivityStartDate = Nothing
         Else
            ' Checking both the start and end toggles on the same day gives both today's local
            ' midnight, so they hold equal values. Nothing in this class shifts one relative to
            ' the other.
            ActivityStartDate = Date.Now.Date
         End If
         RaisePropertyChanged("ActivityStartDate_IsChecked")
         RaisePropertyChanged("ActivityStartDate_Visible")
         PropertyModified(Of Boolean)("ActivityStartDate_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property ActivityStartDate_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ActivityStartDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If ActivityStartDate Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ActivityStartDate_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ActivityStartDate")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ActivityStartDate_ToolTip", "Enter Activity Start Date")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' The editor limit is a single character.
   ''' </summary>
   <VSEditor("", "ActivityStatus", MaxLength:=1)>
   Public Property ActivityStatus As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(ActivityStatus Value)"
         Else
            If ItemModel IsNot Nothing Then
               ' The record's text is returned as stored. The getter neither trims nor pads it to
               ' the single character named on the editor attribute.
               Return ItemModel.ActivityStatus
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored with no change recorded.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               ' Captured before the write for the log. Changing "A" to "B" logs "A" as the
               ' previous status.
               o = ItemModel.ActivityStatus
               ' Only ActivityStatus is raised. ActivityStatus_Visible is not notified by this
               ' setter, even though its edit-mode rule reads this value.
               If ChangePropertyValue(Of String)(ItemModel.ActivityStatus, value, "ActivityStatus") Then
                  RaisePropertyChanged("ActivityStatus")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("ActivityStatus", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property ActivityStatus_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ActivityStatus", v) = False Then
            v = XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property ActivityStatus_Visible() As Boolean
      Get
         ' The user setting is read on each call. With Hide, the field stays hidden even in view
         ' modes where a blank status would otherwise still show, and with Show a blank status
         ' still shows in edit mode.
         Select Case UserCodeCheckVisibility("ActivityStatus")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' Nothing and "" both count as empty here, so either hides the field in
                     ' edit mode.
                     If ActivityStatus = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ActivityStatus_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ActivityStatus")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ActivityStatus_ToolTip", "Enter Activity Status")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ActivityType", MaxLength:=500)>
   Public Property ActivityType As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(ActivityType Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ActivityType
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored. An empty string is stored and hides the field in edit
         ' mode.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               ' Unlike ActivityStatus, this setter raises ActivityType_Visible on a change. An
               ' edit-mode field bound under Notspecified therefore hides as soon as it is set to
               ' "" and shows again when text returns.
               o = ItemModel.ActivityType
               If ChangePropertyValue(Of String)(ItemModel.ActivityType, value, "ActivityType") Then
                  RaisePropertyChanged("ActivityType")
                  RaisePropertyChanged("ActivityType_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("ActivityType", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property ActivityType_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ActivityType", v) = False Then
            v = XperiosLanguage.GetLanguageString("ActivityType", "Activity Type")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property ActivityType_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ActivityType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If ActivityType = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ActivityType_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ActivityType")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ActivityType_ToolTip", "Enter Activity Type")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' Boolean field. It has no _IsChecked toggle and no empty case in its visibility rule.
   ''' </summary>
   <VSEditor("", "AllowRequestModification")>
   Public Property AllowRequestModification As Boolean
      Get
         If Bootstrapper.IsDesignMode Then
            ' Design mode shows False, the same value as the no-model case below, so the two
            ' cannot be told apart by the value alone.
            Return False
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.AllowRequestModification
            Else
               ' Without a model this returns False, the value of Nothing for a Boolean.
               Return Nothing
            End If
         End If
      End Get
      Set(value As Boolean)
         ' Nothing for a Boolean is False, so the previous value defaults to False without a
         ' model.
         Dim o As Boolean = Nothing
         If ItemModel IsNot Nothing Then
            ' o keeps the prior flag. Toggling from False to True logs False, and writing False
            ' over False still flags the record, the item and an attached parent and logs False.
            o = ItemModel.AllowRequestModification
            If ChangePropertyValue(Of Boolean)(ItemModel.AllowRequestModification, value, "AllowRequestModification") Then
               RaisePropertyChanged("AllowRequestModification")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("AllowRequestModification", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property AllowRequestModification_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("AllowRequestModification", v) = False Then
            v = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property AllowRequestModification_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AllowRequestModification")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' The inner Select runs no code, so under Notspecified this field always shows,
               ' including in edit mode.
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                  Case Else
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property AllowRequestModification_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("AllowRequestModification")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("AllowRequestModification_ToolTip", "Enter Allow Request Modification")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "AllowRequestWithdrawal")>
   Public Property AllowRequestWithdrawal As Boolean
      Get
         If Bootstrapper.IsDesignMode Then
            Return False
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.AllowRequestWithdrawal
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Boolean)
         Dim o As Boolean = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.AllowRequestWithdrawal
            If ChangePropertyValue(Of Boolean)(ItemModel.AllowRequestWithdrawal, value, "AllowRequestWithdrawal") Then
               RaisePropertyChanged("AllowRequestWithdrawal")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Logged with the Boolean type argument. The two Allow columns have no _IsChecked
            ' toggle, so each write through this property makes one log entry under the column
            ' name alone, while a nullable column's toggle adds a second entry under its
            ' _IsChecked name.
            PropertyModified(Of Boolean)("AllowRequestWithdrawal", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property AllowRequestWithdrawal_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("AllowRequestWithdrawal", v) = False Then
            v = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property AllowRequestWithdrawal_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AllowRequestWithdrawal")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' The inner Select runs no code, so under Notspecified this field always shows.
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                  Case Else
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property AllowRequestWithdrawal_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("AllowRequestWithdrawal")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal_ToolTip", "Enter Allow Request Withdrawal")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ApplicantsRequireApproval")>
   Public Property ApplicantsRequireApproval As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ApplicantsRequireApproval
            Else
               ' Without a model this returns 0.
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ApplicantsRequireApproval
            If ChangePropertyValue(Of Integer)(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
               RaisePropertyChanged("ApplicantsRequireApproval")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("ApplicantsRequireApproval", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ApplicantsRequireApproval_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ApplicantsRequireApproval", v) = False Then
            v = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property ApplicantsRequireApproval_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A value of 0 compares equal to Nothing and hides the field in edit mode.
                     If ApplicantsRequireApproval = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ApplicantsRequireApproval_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ApplicantsRequireApproval")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval_ToolTip", "Enter Applicants Require Approval")
         End If
         Return a
      End Get
   End Property
   ''' <summary>
   ''' Only the date part is formatted, so any time of day stored in ApplicationDateTime is not
   ''' shown. For example, 1 Jan 2000 at 09:15 shows as "01-Jan-00".
   ''' </summary>
   Public ReadOnly Property ApplicationDateTime_Formatted() As String
      Get
         Dim v = ""
         If UserGetFormattedValue("ApplicationDateTime", v) = False Then
            If ApplicationDateTime.HasValue Then
               v = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
         End If
         Return v
      End Get
   End Property
   <VSEditor("", "ApplicationDateTime")>
   Public Property ApplicationDateTime As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.ApplicationDateTime.HasValue Then
                  Return ItemModel.ApplicationDateTime
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Date?)
         Dim o As Date? = Nothing
         If ItemModel IsNot Nothing Then
            ' o may carry a time of day as well as a date. It is logged exactly as read, with
            ' nothing cut off, unlike the text in ApplicationDateTime_Formatted.
            o = ItemModel.ApplicationDateTime
            If ChangePropertyValue(Of Date?)(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
               RaisePropertyChanged("ApplicationDateTime")
               RaisePropertyChanged("ApplicationDateTime_Formatted")
               RaisePropertyChanged("ApplicationDateTime_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("ApplicationDateTime", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ApplicationDateTime_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ApplicationDateTime", v) = False Then
            v = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Checking sets today's date at midnight, so any time of day is lost until set through
   ''' ApplicationDateTime directly.
   ''' </summary>
   Public Property ApplicationDateTime_IsChecked() As Boolean
      Get
         Return ApplicationDateTime IsNot Nothing
      End Get
      Set(value As Boolean)
         Dim v = ApplicationDateTime IsNot Nothing
         If value = False Then
            ApplicationDateTime = Nothing
         Else
            ApplicationDateTime = Date.Now.Date
         End If
         RaisePropertyChanged("ApplicationDateTime_IsChecked")
         RaisePropertyChanged("ApplicationDateTime_Visible")
         PropertyModified(Of Boolean)("ApplicationDateTime_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ApplicationDateTime")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If ApplicationDateTime Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ApplicationDateTime_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ApplicationDateTime")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ApplicationRef", MaxLength:=20)>
   Public Property ApplicationRef As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(ApplicationRef Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ApplicationRef
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         ' String columns differ from the nullable Guid and date columns here. Nothing is refused
         ' below, so the only way to blank ApplicationRef through this property is to write "".
         Dim o As String = Nothing
         ' A Nothing value is ignored with no change recorded.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.ApplicationRef
               ' ApplicationRef_Visible is not notified by this setter, even though its
               ' edit-mode rule reads this value.
               If ChangePropertyValue(Of String)(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                  RaisePropertyChanged("ApplicationRef")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("ApplicationRef", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property ApplicationRef_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ApplicationRef", v) = False Then
            v = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property ApplicationRef_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ApplicationRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If ApplicationRef = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ApplicationRef_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ApplicationRef")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' Nullable Guid. It is shown in edit mode only while it holds a value.
   ''' </summary>
   <VSEditor("", "AssociatedHireID")>
   Public Property AssociatedHireID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.AssociatedHireID.HasValue Then
                  Return ItemModel.AssociatedHireID
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.AssociatedHireID
            ' A change also raises AssociatedHireID_Visible, because edit-mode visibility
            ' depends on the value being Nothing.
            If ChangePropertyValue(Of Guid?)(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
               RaisePropertyChanged("AssociatedHireID")
               RaisePropertyChanged("AssociatedHireID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("AssociatedHireID", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property AssociatedHireID_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("AssociatedHireID", v) = False Then
            v = XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether AssociatedHireID holds a value.
   ''' </summary>
   Public Property AssociatedHireID_IsChecked() As Boolean
      Get
         Return AssociatedHireID IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = AssociatedHireID IsNot Nothing
         If value = False Then
            AssociatedHireID = Nothing
         Else
            AssociatedHireID = Nothing
         End If
         RaisePropertyChanged("AssociatedHireID_IsChecked")
         RaisePropertyChanged("AssociatedHireID_Visible")
         PropertyModified(Of Boolean)("AssociatedHireID_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property AssociatedHireID_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AssociatedHireID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If AssociatedHireID Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property AssociatedHireID_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("AssociatedHireID")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("AssociatedHireID_ToolTip", "Enter Associated Hire ID")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "Booker")>
   Public Property Booker As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.Booker.HasValue Then
                  Return ItemModel.Booker
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         ' Unlike the string setters, Nothing is an ordinary value here and is stored like any
         ' Guid. This is how the _IsChecked setter clears the column.
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            ' Trace: writing a Guid over an empty Booker stores it, raises Booker and
            ' Booker_Visible, flags the record, the item and an attached parent, and logs Booker
            ' with Nothing as the previous value. Writing the same Guid again repeats the flags
            ' and the log but raises nothing.
            o = ItemModel.Booker
            ' A change also raises Booker_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.Booker, value, "Booker") Then
               RaisePropertyChanged("Booker")
               RaisePropertyChanged("Booker_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Booker", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property Booker_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("Booker", v) = False Then
            ' The key and the fallback text are both "Booker". With no user label and no table
            ' entry, the label is the bare column name.
            v = XperiosLanguage.GetLanguageString("Booker", "Booker")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether Booker holds a value.
   ''' </summary>
   Public Property Booker_IsChecked() As Boolean
      Get
         Return Booker IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = Booker IsNot Nothing
         If value = False Then
            Booker = Nothing
         Else
            Booker = Nothing
         End If
         RaisePropertyChanged("Booker_IsChecked")
         RaisePropertyChanged("Booker_Visible")
         PropertyModified(Of Boolean)("Booker_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property Booker_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("Booker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If Booker Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property Booker_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("Booker")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ContactID")>
   Public Property ContactID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.ContactID.HasValue Then
                  Return ItemModel.ContactID
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ContactID
            ' A change also raises ContactID_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.ContactID, value, "ContactID") Then
               RaisePropertyChanged("ContactID")
               RaisePropertyChanged("ContactID_Visible")
            End If
            ' Reached whether or not the value changed, so writing the ContactID already stored
            ' still leaves the record, the item and an attached parent marked modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("ContactID", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ContactID_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ContactID", v) = False Then
            v = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether ContactID holds a value.
   ''' </summary>
   Public Property ContactID_IsChecked() As Boolean
      Get
         Return ContactID IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = ContactID IsNot Nothing
         If value = False Then
            ContactID = Nothing
         Else
            ContactID = Nothing
         End If
         RaisePropertyChanged("ContactID_IsChecked")
         RaisePropertyChanged("ContactID_Visible")
         PropertyModified(Of Boolean)("ContactID_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property ContactID_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ContactID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If ContactID Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ContactID_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ContactID")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "Debtor")>
   Public Property Debtor As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.Debtor.HasValue Then
                  Return ItemModel.Debtor
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.Debtor
            ' A change also raises Debtor_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
               RaisePropertyChanged("Debtor")
               RaisePropertyChanged("Debtor_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Logged with the Guid? type argument. Clearing Debtor logs its old Guid as the
            ' previous value, and setting it from empty logs Nothing.
            PropertyModified(Of Guid?)("Debtor", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property Debtor_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("Debtor", v) = False Then
            v = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether Debtor holds a value.
   ''' </summary>
   Public Property Debtor_IsChecked() As Boolean
      Get
         Return Debtor IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = Debtor IsNot Nothing
         If value = False Then
            Debtor = Nothing
         Else
            Debtor = Nothing
         End If
         RaisePropertyChanged("Debtor_IsChecked")
         RaisePropertyChanged("Debtor_Visible")
         PropertyModified(Of Boolean)("Debtor_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property Debtor_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("Debtor")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If Debtor Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property Debtor_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("Debtor")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "Duration")>
   Public Property Duration As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.Duration
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            ' Captured before ChangePropertyValue so the log carries the prior Duration. Writing 0
            ' over 60 logs 60, and edit-mode visibility under Notspecified then reads False.
            o = ItemModel.Duration
            ' Duration_Visible is not notified by this setter.
            If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then
               RaisePropertyChanged("Duration")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("Duration", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property Duration_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("Duration", v) = False Then
            v = XperiosLanguage.GetLanguageString("Duration", "Duration")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property Duration_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("Duration")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A Duration of 0 counts as empty and hides the field in edit mode.
                     If Duration = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property Duration_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("Duration")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
         End If
         Return a
      End Get
   End Property
   ''' <summary>
   ''' Same formatting rule as AcceptedDate_Formatted, applied to EndDate.
   ''' </summary>
   Public ReadOnly Property EndDate_Formatted() As String
      Get
         Dim v = ""
         If UserGetFormattedValue("EndDate", v) = False Then
            If EndDate.HasValue Then
               v = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
         End If
         Return v
      End Get
   End Property
   <VSEditor("", "EndDate")>
   Public Property EndDate As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.EndDate.HasValue Then
                  Return ItemModel.EndDate
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Date?)
         Dim o As Date? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.EndDate
            ' EndDate has its own value, text and visibility events, separate from
            ' ActivityEndDate. Changing one never raises events for the other.
            If ChangePropertyValue(Of Date?)(ItemModel.EndDate, value, "EndDate") Then
               RaisePropertyChanged("EndDate")
               RaisePropertyChanged("EndDate_Formatted")
               RaisePropertyChanged("EndDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("EndDate", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property EndDate_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("EndDate", v) = False Then
            v = XperiosLanguage.GetLanguageString("EndDate", "End Date")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Same toggle as AcceptedDate_IsChecked. Checking sets today's date with no time part.
   ''' </summary>
   Public Property EndDate_IsChecked() As Boolean
      Get
         Return EndDate IsNot Nothing
      End Get
      Set(value As Boolean)
         Dim v = EndDate IsNot Nothing
         If value = False Then
            EndDate = Nothing
         Else
            EndDate = Date.Now.Date
         End If
         RaisePropertyChanged("EndDate_IsChecked")
         RaisePropertyChanged("EndDate_Visible")
         PropertyModified(Of Boolean)("EndDate_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property EndDate_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("EndDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If EndDate Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property EndDate_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("EndDate")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "EvidenceRequired")>
   Public Property EvidenceRequired As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.EvidenceRequired
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.EvidenceRequired
            If ChangePropertyValue(Of Integer)(ItemModel.EvidenceRequired, value, "EvidenceRequired") Then
               RaisePropertyChanged("EvidenceRequired")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("EvidenceRequired", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property EvidenceRequired_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("EvidenceRequired", v) = False Then
            v = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property EvidenceRequired_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("EvidenceRequired")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A value of 0 counts as empty and hides the field in edit mode.
                     If EvidenceRequired = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property EvidenceRequired_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("EvidenceRequired")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("EvidenceRequired_ToolTip", "Enter Evidence Required")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "HireAvailable")>
   Public Property HireAvailable As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.HireAvailable
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.HireAvailable
            If ChangePropertyValue(Of Integer)(ItemModel.HireAvailable, value, "HireAvailable") Then
               RaisePropertyChanged("HireAvailable")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("HireAvailable", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property HireAvailable_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("HireAvailable", v) = False Then
            v = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property HireAvailable_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("HireAvailable")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A value of 0 counts as empty and hides the field in edit mode.
                     If HireAvailable = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property HireAvailable_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("HireAvailable")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("HireAvailable_ToolTip", "Enter Hire Available")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "InvoiceTransID")>
   Public Property InvoiceTransID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.InvoiceTransID.HasValue Then
                  Return ItemModel.InvoiceTransID
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.InvoiceTransID
            ' A change also raises InvoiceTransID_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
               RaisePropertyChanged("InvoiceTransID")
               RaisePropertyChanged("InvoiceTransID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("InvoiceTransID", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property InvoiceTransID_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("InvoiceTransID", v) = False Then
            v = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether InvoiceTransID holds a value.
   ''' </summary>
   Public Property InvoiceTransID_IsChecked() As Boolean
      Get
         Return InvoiceTransID IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = InvoiceTransID IsNot Nothing
         If value = False Then
            InvoiceTransID = Nothing
         Else
            InvoiceTransID = Nothing
         End If
         RaisePropertyChanged("InvoiceTransID_IsChecked")
         RaisePropertyChanged("InvoiceTransID_Visible")
         PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property InvoiceTransID_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("InvoiceTransID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' In edit mode under Notspecified, this field appears only once
                     ' InvoiceTransID holds a value. Its setter raises InvoiceTransID_Visible on
                     ' that change, so a bound view picks it up at once.
                     If InvoiceTransID Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property InvoiceTransID_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("InvoiceTransID")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "LeaveReasonInfo", MaxLength:=1000)>
   Public Property LeaveReasonInfo As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(LeaveReasonInfo Value)"
         Else
            If ItemModel IsNot Nothing Then
               ' The record's text is returned unchanged. MaxLength 1000 on the attribute is the
               ' largest editor limit in this class.
               Return ItemModel.LeaveReasonInfo
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored with no change recorded.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.LeaveReasonInfo
               ' LeaveReasonInfo_Visible is not notified by this setter.
               If ChangePropertyValue(Of String)(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                  RaisePropertyChanged("LeaveReasonInfo")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("LeaveReasonInfo", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property LeaveReasonInfo_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("LeaveReasonInfo", v) = False Then
            v = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("LeaveReasonInfo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If LeaveReasonInfo = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("LeaveReasonInfo")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ParentArchive")>
   Public Property ParentArchive As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ParentArchive
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ParentArchive
            If ChangePropertyValue(Of Integer)(ItemModel.ParentArchive, value, "ParentArchive") Then
               RaisePropertyChanged("ParentArchive")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("ParentArchive", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ParentArchive_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ParentArchive", v) = False Then
            v = XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property ParentArchive_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ParentArchive")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A value of 0 counts as empty and hides the field in edit mode.
                     If ParentArchive = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ParentArchive_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ParentArchive")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ParentArchive_ToolTip", "Enter Parent Archive")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ParentStatus", MaxLength:=1)>
   Public Property ParentStatus As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(ParentStatus Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ParentStatus
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored with no change recorded.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.ParentStatus
               ' ParentStatus_Visible is not notified by this setter.
               If ChangePropertyValue(Of String)(ItemModel.ParentStatus, value, "ParentStatus") Then
                  RaisePropertyChanged("ParentStatus")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("ParentStatus", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property ParentStatus_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ParentStatus", v) = False Then
            v = XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property ParentStatus_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ParentStatus")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' Any single non-blank character, a space included, passes this test and
                     ' shows the field. Only Nothing or "" hides it.
                     If ParentStatus = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ParentStatus_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ParentStatus")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ParentStatus_ToolTip", "Enter Parent Status")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "PupilFirstName", MaxLength:=30)>
   Public Property PupilFirstName As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(PupilFirstName Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.PupilFirstName
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored with no change recorded.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.PupilFirstName
               ' PupilFirstName_Visible is not notified by this setter.
               If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                  ' PupilFirstName and PupilLastName raise only their value name, while
                  ' TeacherFirstName and TeacherLastName further down also raise their _Visible.
                  ' The two pairs therefore refresh edit-mode visibility differently.
                  RaisePropertyChanged("PupilFirstName")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("PupilFirstName", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property PupilFirstName_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("PupilFirstName", v) = False Then
            v = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property PupilFirstName_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("PupilFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If PupilFirstName = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property PupilFirstName_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("PupilFirstName")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "PupilID")>
   Public Property PupilID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.PupilID.HasValue Then
                  Return ItemModel.PupilID
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.PupilID
            ' A change also raises PupilID_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
               RaisePropertyChanged("PupilID")
               RaisePropertyChanged("PupilID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("PupilID", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property PupilID_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("PupilID", v) = False Then
            v = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether PupilID holds a value.
   ''' </summary>
   Public Property PupilID_IsChecked() As Boolean
      Get
         Return PupilID IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = PupilID IsNot Nothing
         If value = False Then
            PupilID = Nothing
         Else
            PupilID = Nothing
         End If
         RaisePropertyChanged("PupilID_IsChecked")
         RaisePropertyChanged("PupilID_Visible")
         PropertyModified(Of Boolean)("PupilID_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property PupilID_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("PupilID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If PupilID Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property PupilID_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("PupilID")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "PupilLastName", MaxLength:=30)>
   Public Property PupilLastName As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(PupilLastName Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.PupilLastName
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored with no change recorded.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.PupilLastName
               ' PupilLastName_Visible is not notified by this setter.
               If ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then
                  RaisePropertyChanged("PupilLastName")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("PupilLastName", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property PupilLastName_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("PupilLastName", v) = False Then
            v = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property PupilLastName_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("PupilLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If PupilLastName = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property PupilLastName_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("PupilLastName")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "Remission")>
   Public Property Remission As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.Remission.HasValue Then
                  Return ItemModel.Remission
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.Remission
            ' A change also raises Remission_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission") Then
               RaisePropertyChanged("Remission")
               RaisePropertyChanged("Remission_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Remission", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property Remission_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("Remission", v) = False Then
            v = XperiosLanguage.GetLanguageString("Remission", "Remission")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether Remission holds a value.
   ''' </summary>
   Public Property Remission_IsChecked() As Boolean
      Get
         Return Remission IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = Remission IsNot Nothing
         If value = False Then
            Remission = Nothing
         Else
            Remission = Nothing
         End If
         RaisePropertyChanged("Remission_IsChecked")
         RaisePropertyChanged("Remission_Visible")
         PropertyModified(Of Boolean)("Remission_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property Remission_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("Remission")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If Remission Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property Remission_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("Remission")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ServiceType")>
   Public Property ServiceType As Guid
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ServiceType
            Else
               ' Without a model this returns Guid.Empty.
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid)
         Dim o As Guid = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ServiceType
            If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
               RaisePropertyChanged("ServiceType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("ServiceType", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ServiceType_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ServiceType", v) = False Then
            v = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property ServiceType_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               ' The inner Select runs no code, so under Notspecified this field always shows.
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                  Case Else
               End Select
               Return True
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ServiceType_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ServiceType")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "ServiceTypeCategory")>
   Public Property ServiceTypeCategory As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.ServiceTypeCategory
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.ServiceTypeCategory
            If ChangePropertyValue(Of Integer)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
               RaisePropertyChanged("ServiceTypeCategory")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("ServiceTypeCategory", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ServiceTypeCategory_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("ServiceTypeCategory", v) = False Then
            v = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property ServiceTypeCategory_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceTypeCategory")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A value of 0 counts as empty and hides the field in edit mode.
                     If ServiceTypeCategory = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("ServiceTypeCategory")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
         End If
         Return a
      End Get
   End Property
   ''' <summary>
   ''' Same formatting rule as AcceptedDate_Formatted, applied to StartDate.
   ''' </summary>
   Public ReadOnly Property StartDate_Formatted() As String
      Get
         Dim v = ""
         If UserGetFormattedValue("StartDate", v) = False Then
            If StartDate.HasValue Then
               v = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
         End If
         Return v
      End Get
   End Property
   <VSEditor("", "StartDate")>
   Public Property StartDate As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.StartDate.HasValue Then
                  Return ItemModel.StartDate
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Date?)
         Dim o As Date? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.StartDate
            If ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate") Then
               RaisePropertyChanged("StartDate")
               RaisePropertyChanged("StartDate_Formatted")
               RaisePropertyChanged("StartDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("StartDate", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property StartDate_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("StartDate", v) = False Then
            v = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Same toggle as AcceptedDate_IsChecked. Checking sets today's date with no time part.
   ''' </summary>
   Public Property StartDate_IsChecked() As Boolean
      Get
         Return StartDate IsNot Nothing
      End Get
      Set(value As Boolean)
         Dim v = StartDate IsNot Nothing
         If value = False Then
            StartDate = Nothing
         Else
            StartDate = Date.Now.Date
         End If
         RaisePropertyChanged("StartDate_IsChecked")
         RaisePropertyChanged("StartDate_Visible")
         PropertyModified(Of Boolean)("StartDate_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property StartDate_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("StartDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If StartDate Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property StartDate_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("StartDate")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "TeacherFirstName", MaxLength:=30)>
   Public Property TeacherFirstName As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(TeacherFirstName Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.TeacherFirstName
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored. An empty string is stored and hides the field in edit
         ' mode.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.TeacherFirstName
               If ChangePropertyValue(Of String)(ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
                  RaisePropertyChanged("TeacherFirstName")
                  RaisePropertyChanged("TeacherFirstName_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("TeacherFirstName", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property TeacherFirstName_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("TeacherFirstName", v) = False Then
            v = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property TeacherFirstName_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("TeacherFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If TeacherFirstName = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property TeacherFirstName_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("TeacherFirstName")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("TeacherFirstName_ToolTip", "Enter Teacher First Name")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "TeacherLastName", MaxLength:=30)>
   Public Property TeacherLastName As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(TeacherLastName Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.TeacherLastName
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored. An empty string is stored and hides the field in edit
         ' mode.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.TeacherLastName
               If ChangePropertyValue(Of String)(ItemModel.TeacherLastName, value, "TeacherLastName") Then
                  RaisePropertyChanged("TeacherLastName")
                  RaisePropertyChanged("TeacherLastName_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("TeacherLastName", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property TeacherLastName_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("TeacherLastName", v) = False Then
            v = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property TeacherLastName_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("TeacherLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If TeacherLastName = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property TeacherLastName_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("TeacherLastName")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("TeacherLastName_ToolTip", "Enter Teacher Last Name")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "TestIndicator")>
   Public Property TestIndicator As Integer
      Get
         If Bootstrapper.IsDesignMode Then
            Return 1
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.TestIndicator
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Integer)
         Dim o As Integer = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.TestIndicator
            If ChangePropertyValue(Of Integer)(ItemModel.TestIndicator, value, "TestIndicator") Then
               RaisePropertyChanged("TestIndicator")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Integer)("TestIndicator", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property TestIndicator_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("TestIndicator", v) = False Then
            v = XperiosLanguage.GetLanguageString("TestIndicator", "Test Indicator")
         End If
         Return v
      End Get
   End Property
   Public ReadOnly Property TestIndicator_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("TestIndicator")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     ' A value of 0 counts as empty and hides the field in edit mode.
                     If TestIndicator = Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property TestIndicator_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("TestIndicator")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("TestIndicator_ToolTip", "Enter Test Indicator")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "TimeSlotInfo", MaxLength:=46)>
   Public Property TimeSlotInfo As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(TimeSlotInfo Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.TimeSlotInfo
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored. An empty string is stored and hides the field in edit
         ' mode.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.TimeSlotInfo
               If ChangePropertyValue(Of String)(ItemModel.TimeSlotInfo, value, "TimeSlotInfo") Then
                  RaisePropertyChanged("TimeSlotInfo")
                  RaisePropertyChanged("TimeSlotInfo_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("TimeSlotInfo", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property TimeSlotInfo_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("TimeSlotInfo", v) = False Then
            v = XperiosLanguage.GetLanguageString("TimeSlotInfo", "Time Slot Info")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property TimeSlotInfo_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("TimeSlotInfo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If TimeSlotInfo = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property TimeSlotInfo_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("TimeSlotInfo")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("TimeSlotInfo_ToolTip", "Enter Time Slot Info")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "TransferredTo")>
   Public Property TransferredTo As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If ItemModel IsNot Nothing Then
               If ItemModel.TransferredTo.HasValue Then
                  Return ItemModel.TransferredTo
               Else
                  Return Nothing
               End If
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As Guid?)
         Dim o As Guid? = Nothing
         If ItemModel IsNot Nothing Then
            o = ItemModel.TransferredTo
            ' A change also raises TransferredTo_Visible.
            If ChangePropertyValue(Of Guid?)(ItemModel.TransferredTo, value, "TransferredTo") Then
               RaisePropertyChanged("TransferredTo")
               RaisePropertyChanged("TransferredTo_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("TransferredTo", o, True)
         End If
      End Set
   End Property
   Public ReadOnly Property TransferredTo_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("TransferredTo", v) = False Then
            v = XperiosLanguage.GetLanguageString("TransferredTo", "Transferred To")
         End If
         Return v
      End Get
   End Property
   ''' <summary>
   ''' Reports whether TransferredTo holds a value.
   ''' </summary>
   Public Property TransferredTo_IsChecked() As Boolean
      Get
         Return TransferredTo IsNot Nothing
      End Get
      Set(value As Boolean)
         ' Records the prior checked state for PropertyModified.
         Dim v = TransferredTo IsNot Nothing
         If value = False Then
            TransferredTo = Nothing
         Else
            TransferredTo = Nothing
         End If
         RaisePropertyChanged("TransferredTo_IsChecked")
         RaisePropertyChanged("TransferredTo_Visible")
         PropertyModified(Of Boolean)("TransferredTo_IsChecked", v, True)
      End Set
   End Property
   Public ReadOnly Property TransferredTo_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("TransferredTo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If TransferredTo Is Nothing Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property TransferredTo_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("TransferredTo")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("TransferredTo_ToolTip", "Enter Transferred To")
         End If
         Return a
      End Get
   End Property

   <VSEditor("", "VenueDsc", MaxLength:=100)>
   Public Property VenueDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(VenueDsc Value)"
         Else
            If ItemModel IsNot Nothing Then
               Return ItemModel.VenueDsc
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(value As String)
         Dim o As String = Nothing
         ' A Nothing value is ignored. An empty string is stored and hides the field in edit
         ' mode.
         If value IsNot Nothing Then
            If ItemModel IsNot Nothing Then
               o = ItemModel.VenueDsc
               If ChangePropertyValue(Of String)(ItemModel.VenueDsc, value, "VenueDsc") Then
                  RaisePropertyChanged("VenueDsc")
                  RaisePropertyChanged("VenueDsc_Visible")
               End If
               ItemModel.MarkAsModified()
               If Attached Then ParentCollection.Modified = True
               Modified = True
               PropertyModified(Of String)("VenueDsc", o, True)
            End If
         End If
      End Set
   End Property
   Public ReadOnly Property VenueDsc_Label() As String
      Get
         Dim v = ""
         If UserGetLabelDsc("VenueDsc", v) = False Then
            ' The fallback label is "Venue", not the property name split into words.
            v = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
         End If
         Return v
      End Get
   End Property

   Public ReadOnly Property VenueDsc_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("VenueDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case VIEWMODE_ENUM.ENTEDITMODE
                     If VenueDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
   Public ReadOnly Property VenueDsc_ToolTip() As String
      Get
         Dim a As String = UserDefinedToolTip("VenueDsc")
         If a = "" Then
            a = XperiosLanguage.GetLanguageString("VenueDsc_ToolTip", "Enter Venue")
         End If
         Return a
      End Get
   End Property

   ''' <summary>
   ''' Reaches the root through the parent collection. It returns Nothing when no parent is
   ''' linked, as in design mode.
   ''' </summary>
   Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
      Get
         If ParentCollection Is Nothing Then
            Return Nothing
         Else
            ' Delegates upward: the linked collection's own RootViewModel gives the answer, so
            ' items linked to the same collection report the same root.
            Return ParentCollection.RootViewModel
         End If
      End Get
   End Property

   ''' <summary>
   ''' Builds an item for the given collection. When Attach is True the item also registers
   ''' itself in that collection's list.
   ''' </summary>
   Public Sub New(ParentCollection As Activity_SelectSummaryByContactViewModelCollection, Attach As Boolean)
      ' In design mode no parent is linked and nothing is attached, so ParentCollection and
      ' RootViewModel return Nothing there.
      If Bootstrapper.IsDesignMode = False Then
         ' The parent must be linked before the Attach check below, because that line reads it
         ' back through ParentCollection.
         Me.ParentListCollection = ParentCollection
         Me.Attached = Attach
         ' Only attached items join VmList. A detached item still holds its parent for
         ' RootViewModel but never sets the parent's Modified flag.
         If Attach Then Me.ParentCollection.VmList.Add(Me)
      End If
      ' Set in both design and run mode, ahead of initialisation, so it is already in place
      ' when InitialiseViewModel runs.
      Me.ItemTypeDsc = "Activity_SelectSummaryByContacts"
      ' Runs last, after the parent link and Attached flag are in place.
      Call Me.InitialiseViewModel()
   End Sub

End Class
