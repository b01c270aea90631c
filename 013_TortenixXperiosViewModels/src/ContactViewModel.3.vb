' Exposes each contact field as a bindable property that reads from ItemModel when one is loaded,
' otherwise from LKContactViewModel by key, and returns fixed placeholders in design mode. Most
' fields come with companions: a _Label and a _ToolTip that prefer user-supplied text and fall
' back to XperiosLanguage strings, and a _Visible flag where UserCodeCheckVisibility decides first
' and ViewMode rules apply only when it gives no answer. Setters write only into ItemModel, raise
' PropertyChanged when ChangePropertyValue reports a change, and always pass the pre-change value
' to PropertyModified. CreatedDate also feeds CreatedDate_Formatted, so its setter notifies both
' names.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel


    ''' <summary>
    ''' Tooltip for ContactCategory, whose value property is not in this file. The user-defined text
    ''' wins, and the language string keyed ContactCategory_ToolTip is used only when that text is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim retString As String = UserDefinedToolTip("ContactCategory")

            ' VB's = operator treats Nothing and a zero-length string as equal, so a Nothing
            ' result from UserDefinedToolTip also falls through to the language lookup. Every
            ' tooltip below relies on the same comparison.
            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
            End If

            Return retString
        End Get
    End Property


    ''' <summary>
    ''' The attribute ties the property to table tblContact and column ContactCategoryNonArchived.
    ''' Integer columns carry no MaxLength argument, unlike the string fields further down.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategoryNonArchived")>
    Public Property ContactCategoryNonArchived As Integer
        Get
            ' Design mode is checked before either model, so a designer always sees 1 here, even
            ' when an ItemModel or LKContactViewModel happens to exist.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' ItemModel takes priority over LKContactViewModel. The lookup view model is read by
            ' column name through GetValue only when no item is loaded, so both sources are never
            ' mixed in one read.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactCategoryNonArchived
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Integer)("ContactCategoryNonArchived")
            Else
                ' Return Nothing from an Integer property yields 0. With no source at all, the
                ' result cannot be told apart from a stored 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' With no ItemModel the assignment is dropped silently, even when LKContactViewModel
            ' is present. Values coming from the lookup source are therefore read-only through
            ' this property.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because
                ' PropertyModified needs the value as it was before the write.
                Dim localcurrentvalue As Integer = ItemModel.ContactCategoryNonArchived
                ' Notification for this name is raised only when ChangePropertyValue returns True.
                ' Assigning the value the model already holds therefore raises no PropertyChanged,
                ' provided ChangePropertyValue reports False in that case.
                If ChangePropertyValue(Of Integer)(ItemModel.ContactCategoryNonArchived, value, "ContactCategoryNonArchived") Then
                    RaisePropertyChanged("ContactCategoryNonArchived")
                End If
                ' PropertyModified runs whether or not a change was reported. It receives the
                ' field name, the old value and True, so it also runs when a repeated value is
                ' assigned.
                PropertyModified(Of Integer)("ContactCategoryNonArchived", localcurrentvalue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills retString and returns True when user code supplied a label. On False,
    ''' the language string keyed by the bare field name is used, with the English text as the
    ''' default. Tooltips use a key with a _ToolTip suffix instead.
    ''' </summary>
    Public ReadOnly Property ContactCategoryNonArchived_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("ContactCategoryNonArchived", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("ContactCategoryNonArchived", "Contact Category Non Archived")
            End If
            Return retString
        End Get
    End Property


    ''' <summary>
    ''' Visibility is resolved in two tiers. A Hide or Show answer from user code is final, and only
    ''' Notspecified lets the ViewMode rules decide.
    ''' </summary>
    Public ReadOnly Property ContactCategoryNonArchived_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategoryNonArchived")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has one special mode. Search_By_Grouping shows the field
                    ' only when it holds a value, and every other mode shows it unconditionally.
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' This re-enters the ContactCategoryNonArchived getter, where no value
                            ' means 0. A category of 0 and a missing model both hide the field,
                            ' while the design-mode value 1 keeps it visible.
                            If ContactCategoryNonArchived = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            ' Reached only when UserCodeCheckVisibility returns something outside Hide, Show and
            ' Notspecified. Such a value hides the field.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Same two-step lookup as ContactCategory_ToolTip. The empty initialiser is overwritten at
    ''' once by the UserDefinedToolTip result.
    ''' </summary>
    Public ReadOnly Property ContactCategoryNonArchived_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("ContactCategoryNonArchived")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("ContactCategoryNonArchived_ToolTip", "Enter Contact Category Non Archived")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' ContactID holds the record's Guid and follows the same read and write path as the other
    ''' value-type fields.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            ' The design-mode Guid is parsed from a fixed literal on every read rather than
            ' cached.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            ElseIf LKContactViewModel IsNot Nothing Then
                ' The lookup source is read with key ID, not ContactID as in the attribute and the
                ' property name. This key is therefore independent of the property's name.
                Return LKContactViewModel.GetValue(Of Guid)("ID")
            Else
                ' Nothing in a Guid property returns the default Guid value, not a null reference,
                ' so callers always receive a Guid.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Value-type setters have no Nothing guard, so any Guid, including the default one, is
            ' passed to ChangePropertyValue.
            If ItemModel IsNot Nothing Then
                Dim localcurrentvalue As Guid = ItemModel.ContactID
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                End If
                PropertyModified(Of Guid)("ContactID", localcurrentvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("ContactID", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' ContactID has no Search_By_Grouping rule. Under Notspecified it is shown in every
            ' ViewMode, even during a grouping search with no identifier.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

            End Select

            ' As in the other _Visible members, this final False applies only to a visibility
            ' result outside the three handled cases.
            Return False

        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("ContactID")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' MaxLength 100 is declared on the attribute. The setter itself does not compare the value's
    ''' length against it; any such check lies outside this property.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            ' Design mode returns a bracketed placeholder naming the field, so a layout shows
            ' which property each bound control reads.
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("ContactName")
            Else
                ' With no source, this returns a null String. The _Visible check below treats a
                ' null String the same as an empty one.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' String setters ignore Nothing: the model stays untouched, and neither notification
            ' nor PropertyModified happens. An empty string, by contrast, is a real value and goes
            ' through the full path, so clearing a field means assigning an empty string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.ContactName
                    If ChangePropertyValue(Of String)(ItemModel.ContactName, value, "ContactName") Then
                        RaisePropertyChanged("ContactName")
                    End If
                    ' Like every setter here, PropertyModified follows ChangePropertyValue
                    ' unconditionally and receives the text as it was before the assignment.
                    PropertyModified(Of String)("ContactName", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("ContactName", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            ' This member follows the two-tier visibility scheme of
            ' ContactCategoryNonArchived_Visible. Only the emptiness test in grouping search
            ' differs.
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' In grouping search, a null name and an empty name both compare equal
                            ' to Nothing, so either hides the field. Any other text, even a single
                            ' space, keeps it shown.
                            If ContactName = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            ' Hidden only for a visibility result outside the three handled cases.
            Return False

        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get

            Dim retString As String = ""

            ' UserDefinedToolTip is consulted first, so user code can replace the default text for
            ' ContactName without a language entry.
            retString = UserDefinedToolTip("ContactName")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' The attribute declares a 3-character limit. A longer string still reaches
    ''' ChangePropertyValue from this setter, because the only guard here is against Nothing.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public Property CountryCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.CountryCode
            ElseIf LKContactViewModel IsNot Nothing Then
                ' The lookup key matches both the property name and the column named in the
                ' attribute.
                Return LKContactViewModel.GetValue(Of String)("CountryCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing to CountryCode is a no-op, so a bound control that produces
            ' Nothing cannot clear the stored code.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.CountryCode
                    ' ChangePropertyValue receives the field name as its third argument, in
                    ' addition to the model member and the new value.
                    If ChangePropertyValue(Of String)(ItemModel.CountryCode, value, "CountryCode") Then
                        RaisePropertyChanged("CountryCode")
                    End If
                    PropertyModified(Of String)("CountryCode", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CountryCode_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("CountryCode", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' An empty or null country code hides the field in grouping search,
                            ' and any non-empty code shows it.
                            If CountryCode = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property CountryCode_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("CountryCode")

            If retString = "" Then
                ' The default tooltip is English text, used only when neither user code nor the
                ' language table yields anything else.
                retString = XperiosLanguage.GetLanguageString("CountryCode_ToolTip", "Enter Country Code")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' County is limited to 50 characters by the attribute declaration. Like the other strings, it
    ''' is read from ItemModel first and the lookup second.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public Property County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.County
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("County")
            Else
                ' No model means a null String. That reads as empty in County_Visible and as an
                ' absent value to bindings.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other string fields, only non-Nothing values reach the model.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.County
                    If ChangePropertyValue(Of String)(ItemModel.County, value, "County") Then
                        RaisePropertyChanged("County")
                    End If
                    PropertyModified(Of String)("County", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("County", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' Grouping search hides County when it is null or empty, using VB
                            ' string equality.
                            If County = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property County_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("County")

            If retString = "" Then
                ' The language key appends _ToolTip to the field name, so labels and tooltips keep
                ' separate translations.
                retString = XperiosLanguage.GetLanguageString("County_ToolTip", "Enter County")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' Display text for CreatedDate. User code can supply it through UserGetFormattedValue, and on
    ''' False the date is formatted as a two-digit day, an abbreviated month name and a two-digit
    ''' year.
    ''' </summary>
    Public ReadOnly Property CreatedDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("CreatedDate", ret) = False Then
                ' CurrentUICulture chooses the month abbreviation, so the text follows the
                ' interface language rather than the formatting culture.
                ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CreatedDate)
                ' Both branches end by returning ret, so this early Return leaves the result
                ' unchanged.
                Return ret
            End If
            Return ret
        End Get
    End Property



    ''' <summary>
    ''' The CreatedDate attribute names the tblContact column. Date columns take no MaxLength
    ''' argument.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public Property CreatedDate As Date
        Get
            ' CDate parses the literal under the current culture's rules, giving designers a fixed
            ' placeholder date.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.CreatedDate
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Date)("CreatedDate")
            Else
                ' Nothing in a Date property yields the minimum Date value. CreatedDate_Formatted
                ' and CreatedDate_Visible both receive that value when no source exists.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim localcurrentvalue As Date = ItemModel.CreatedDate
                If ChangePropertyValue(Of Date)(ItemModel.CreatedDate, value, "CreatedDate") Then
                    RaisePropertyChanged("CreatedDate")
                    ' CreatedDate_Formatted is derived from CreatedDate, so its notification is
                    ' raised here too. Without it, a bound formatted label would keep showing the
                    ' previous date until something else refreshed it.
                    RaisePropertyChanged("CreatedDate_Formatted")
                End If
                ' Only the raw property name is reported to PropertyModified; the formatted
                ' companion is not tracked as a separate change.
                PropertyModified(Of Date)("CreatedDate", localcurrentvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CreatedDate_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("CreatedDate", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' Comparing a Date with Nothing compares it with the default Date
                            ' value. Only an unset date hides the field in grouping search, while
                            ' any real date keeps it shown.
                            If CreatedDate = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property CreatedDate_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("CreatedDate")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("CreatedDate_ToolTip", "Enter Created Date")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' DiaryExportIsValid is a Boolean column. It has no placeholder text, and design mode shows
    ''' False.
    ''' </summary>
    <VSEditor("tblContact", "DiaryExportIsValid")>
    Public Property DiaryExportIsValid As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.DiaryExportIsValid
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Boolean)("DiaryExportIsValid")
            Else
                ' Nothing in a Boolean property returns False, the same value as the design-mode
                ' placeholder, so a missing source and a False value look identical.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Without a Nothing guard, False is written through like any other value, and only a
            ' missing ItemModel blocks the write.
            If ItemModel IsNot Nothing Then
                Dim localcurrentvalue As Boolean = ItemModel.DiaryExportIsValid
                If ChangePropertyValue(Of Boolean)(ItemModel.DiaryExportIsValid, value, "DiaryExportIsValid") Then
                    RaisePropertyChanged("DiaryExportIsValid")
                End If
                PropertyModified(Of Boolean)("DiaryExportIsValid", localcurrentvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiaryExportIsValid_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("DiaryExportIsValid", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("DiaryExportIsValid", "Diary Export Is Valid")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property DiaryExportIsValid_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryExportIsValid")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Boolean has no grouping rule, so a False value does not hide it in
                    ' Search_By_Grouping. It is shown in every mode unless user code says
                    ' otherwise.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property DiaryExportIsValid_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("DiaryExportIsValid")

            If retString = "" Then
                ' Falls back to the language string keyed DiaryExportIsValid_ToolTip when user
                ' code returns nothing.
                retString = XperiosLanguage.GetLanguageString("DiaryExportIsValid_ToolTip", "Enter Diary Export Is Valid")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' Email allows 100 characters by its attribute. The value is held as plain text, and no format
    ''' check happens in this property.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Email
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("Email")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing Email is ignored. An empty string clears the address through the normal
            ' change path.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.Email
                    If ChangePropertyValue(Of String)(ItemModel.Email, value, "Email") Then
                        RaisePropertyChanged("Email")
                    End If
                    PropertyModified(Of String)("Email", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("Email", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' Grouping search hides Email when it is null or empty, so grouped
                            ' results show the field only for contacts that have an address.
                            If Email = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Email_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("Email")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' The attribute allows 200 characters, the longest limit in this file. The setter stores the
    ''' text as given, without parsing it.
    ''' </summary>
    <VSEditor("tblContact", "ExternalCalendarURL", MaxLength:=200)>
    Public Property ExternalCalendarURL As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ExternalCalendarURL Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ExternalCalendarURL
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("ExternalCalendarURL")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.ExternalCalendarURL
                    ' Only a change reported by ChangePropertyValue raises notification for
                    ' ExternalCalendarURL. PropertyModified runs in either case.
                    If ChangePropertyValue(Of String)(ItemModel.ExternalCalendarURL, value, "ExternalCalendarURL") Then
                        RaisePropertyChanged("ExternalCalendarURL")
                    End If
                    PropertyModified(Of String)("ExternalCalendarURL", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ExternalCalendarURL_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("ExternalCalendarURL", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("ExternalCalendarURL", "External Calendar URL")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property ExternalCalendarURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExternalCalendarURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' In grouping search the field appears only when a URL string is
                            ' present and non-empty.
                            If ExternalCalendarURL = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property ExternalCalendarURL_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("ExternalCalendarURL")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("ExternalCalendarURL_ToolTip", "Enter External Calendar URL")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' FinanceEmail has the same 100-character attribute as Email, but it is stored in its own
    ''' model member and tracked under its own name.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public Property FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FinanceEmail Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.FinanceEmail
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("FinanceEmail")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.FinanceEmail
                    If ChangePropertyValue(Of String)(ItemModel.FinanceEmail, value, "FinanceEmail") Then
                        RaisePropertyChanged("FinanceEmail")
                    End If
                    ' Each field reports to PropertyModified under its own name, so FinanceEmail
                    ' edits stay separate from Email edits.
                    PropertyModified(Of String)("FinanceEmail", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FinanceEmail_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("FinanceEmail", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' Grouping search hides FinanceEmail when it is null or empty,
                            ' independently of whether Email is set.
                            If FinanceEmail = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property FinanceEmail_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("FinanceEmail")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("FinanceEmail_ToolTip", "Enter Finance Email")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' FirstName carries the shortest text limit after CountryCode, 30 characters, declared on the
    ''' attribute only.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("FirstName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.FirstName
                    If ChangePropertyValue(Of String)(ItemModel.FirstName, value, "FirstName") Then
                        RaisePropertyChanged("FirstName")
                    End If
                    ' The captured old first name reaches PropertyModified even when
                    ' ChangePropertyValue reports no change.
                    PropertyModified(Of String)("FirstName", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("FirstName", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' A null or empty first name hides the field during grouping search.
                            If FirstName = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("FirstName")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' Individual is a Boolean flag read with the same ItemModel-then-lookup order as the other
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public Property Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Individual
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Boolean)("Individual")
            Else
                ' Without either model this returns False, the Boolean default.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim localcurrentvalue As Boolean = ItemModel.Individual
                If ChangePropertyValue(Of Boolean)(ItemModel.Individual, value, "Individual") Then
                    RaisePropertyChanged("Individual")
                End If
                ' PropertyModified gets the old flag value, so a switch from True to False is
                ' reported with True as the previous value.
                PropertyModified(Of Boolean)("Individual", localcurrentvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("Individual", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Boolean fields, Individual has no Search_By_Grouping case and
                    ' is shown in every mode when user code gives no answer.
                    Select Case ViewMode
                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Individual_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("Individual")

            If retString = "" Then
                retString = XperiosLanguage.GetLanguageString("Individual_ToolTip", "Enter Individual")
            End If

            Return retString

        End Get
    End Property


    ''' <summary>
    ''' KnownAs holds up to 100 characters by its attribute and follows the common string read and
    ''' write path.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public Property KnownAs As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(KnownAs Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.KnownAs
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("KnownAs")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing leaves KnownAs unchanged. Only a non-Nothing value, even an empty
            ' one, reaches ChangePropertyValue.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim localcurrentvalue As String = ItemModel.KnownAs
                    If ChangePropertyValue(Of String)(ItemModel.KnownAs, value, "KnownAs") Then
                        RaisePropertyChanged("KnownAs")
                    End If
                    PropertyModified(Of String)("KnownAs", localcurrentvalue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property KnownAs_Label As String
        Get
            Dim retString As String = ""
            If UserGetLabelDsc("KnownAs", retString) = False Then
                retString = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return retString
        End Get
    End Property


    Public ReadOnly Property KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FormViewMode.Search_By_Grouping

                            ' In grouping search, KnownAs is hidden when null or empty, matching
                            ' the other text fields.
                            If KnownAs = Nothing Then Return False
                            Return True

                        Case Else
                            Return True

                    End Select

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property KnownAs_ToolTip As String
        Get

            Dim retString As String = ""

            retString = UserDefinedToolTip("KnownAs")

            If retString = "" Then
                ' This tooltip uses the same fallback order as the rest: user-defined text first,
                ' then the language string with the English default.
                retString = XperiosLanguage.GetLanguageString("KnownAs_ToolTip", "Enter Known As")
            End If

            Return retString

        End Get
    End Property

End Class
