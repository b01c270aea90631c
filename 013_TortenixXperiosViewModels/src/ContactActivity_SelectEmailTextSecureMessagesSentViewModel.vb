' Presents one contact-activity row as a bindable list item. Each field is forwarded to a typed
' model held in the base class's ItemModelBase, and each field also gets its own label, tooltip
' and visibility properties, plus formatted text for the dates. Every value getter returns a fixed
' placeholder when Bootstrapper.IsDesignMode is set and otherwise reads the model. Every setter
' writes through ChangePropertyValue, raises change notifications, and marks the model, this item
' and, when attached, the parent collection as modified. Labels, tooltips, visibility and date
' formatting each ask a user hook first and fall back to built-in defaults. The constructor must
' receive the owning collection so that ParentCollection, Attached and the parent links resolve.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' List item view model whose state lives in the base class's ParentListCollection and
''' ItemModelBase; the two typed properties below cast those back to their concrete types.
''' </summary>
Public Class ContactActivity_SelectEmailTextSecureMessagesSentViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

#Region " Model Specific "

    ''' <summary>
    ''' Shadows the base member with a typed view. CType gives Nothing when no collection is set,
    ''' but throws if the base holds a collection of another type.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection() As ContactActivity_SelectEmailTextSecureMessagesSentViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, ContactActivity_SelectEmailTextSecureMessagesSentViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The setter only stores the model and raises no notifications, so bound fields refresh only
    ''' when their own setters run or the binding is re-read.
    ''' </summary>
    Public Overloads Property ItemModel As ContactActivity_SelectEmailTextSecureMessagesSentModel
        Get
            Return CType(Me.ItemModelBase, ContactActivity_SelectEmailTextSecureMessagesSentModel)
        End Get
        Set(value As ContactActivity_SelectEmailTextSecureMessagesSentModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region " Model Values "

#Region " ContactActivity "
''' <summary>
''' The attribute pairs the property with a table name and a column name; the string fields further
''' down also carry a MaxLength.
''' </summary>
<VSEditor("tblContactActivity", "ContactActivity")>
Public Property ContactActivity As Guid
    Get
        ' Design surfaces get a fixed Guid so that bindings render without any model behind them.
        If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' When ItemModel is Nothing the getter reaches End Get without a Return, so it yields
            ' Guid.Empty, the default value for Guid.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactActivity
            End If
        End If
    End Get
    Set(value As Guid)
        ' Without a model the assignment is dropped, and no modified flag is set anywhere.
        If ItemModel IsNot Nothing Then
            Dim originalValue As Guid = ItemModel.ContactActivity
            ' The notification fires only when ChangePropertyValue reports a change, but the
            ' bookkeeping below runs either way, so assigning the same value again still marks the
            ' item modified.
            If ChangePropertyValue(Of Guid)(ItemModel.ContactActivity, value, "ContactActivity") = True Then
                RaisePropertyChanged("ContactActivity")
            End If
            ItemModel.MarkAsModified()
            ' Only attached items push the modified flag up to the collection; a detached item's
            ' edits do not touch the collection's Modified state.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Passes the value captured before the change under the field's name, so the base
            ' class receives the original alongside the modification.
            Me.PropertyModified("ContactActivity", originalValue, True)
        End If

    End Set
End Property

''' <summary>
''' A user-supplied label wins. Otherwise the language table is looked up by field key, with the
''' English text as the fallback.
''' </summary>
Public ReadOnly Property ContactActivity_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("ContactActivity", s) = False Then
            s = XperiosLanguage.GetLanguageString("ContactActivity", _
                    "Contact Activity")

        End If
        Return s
    End Get
End Property

''' <summary>
''' Hide and Show from the user hook are final, and AutoViewMode defers to ViewMode. For this field
''' both view-mode branches show it, so only Hide or an unlisted hook result hides it.
''' </summary>
Public ReadOnly Property ContactActivity_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ContactActivity")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        Return True
                    Case Else
                        Return True
                End Select
        End Select
        ' Reached when the hook returns any CheckVisibilityEnum value not handled above.
        Return False
    End Get
End Property
''' <summary>
''' An empty custom tooltip falls back to a fixed prompt; VB compares Nothing equal to "", so a
''' missing tooltip falls back too.
''' </summary>
Public ReadOnly Property ContactActivity_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("ContactActivity")
        If s = "" Then
            s = "Enter ContactActivity"
        End If
        Return s
    End Get
End Property

#End Region ' ContactActivity

#Region " ContactActivityItem "
''' <summary>
''' Same pass-through pattern as ContactActivity, but the attribute names the item table instead of
''' the activity table.
''' </summary>
<VSEditor("tblContactActivityItem", "ContactActivityItem")>
Public Property ContactActivityItem As Guid
    Get
        If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If ItemModel IsNot Nothing Then
                ' With no model, the result is Guid.Empty.
                Return ItemModel.ContactActivityItem
            End If
        End If
    End Get
    Set(value As Guid)
        If ItemModel IsNot Nothing Then
            Dim originalValue As Guid = ItemModel.ContactActivityItem
            If ChangePropertyValue(Of Guid)(ItemModel.ContactActivityItem, value, "ContactActivityItem") = True Then
                RaisePropertyChanged("ContactActivityItem")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ContactActivityItem", originalValue, True)
        End If

    End Set
End Property

Public ReadOnly Property ContactActivityItem_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("ContactActivityItem", s) = False Then
            s = XperiosLanguage.GetLanguageString("ContactActivityItem", _
                    "Contact Activity Item")

        End If
        Return s
    End Get
End Property

''' <summary>
''' Shown in every view mode unless the hook answers Hide or a value not listed here.
''' </summary>
Public ReadOnly Property ContactActivityItem_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ContactActivityItem")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        Return True
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property ContactActivityItem_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("ContactActivityItem")
        If s = "" Then
            s = "Enter ContactActivityItem"
        End If
        Return s
    End Get
End Property

#End Region ' ContactActivityItem

#Region " ContactActivityType "
''' <summary>
''' The design-mode value is 1 rather than 0, so the browsing-mode rule in
''' ContactActivityType_Visible shows the field on design surfaces.
''' </summary>
<VSEditor("tblContactActivity", "ContactActivityType")>
Public Property ContactActivityType As Integer
    Get
        If Bootstrapper.IsDesignMode Then
            Return 1
        Else
            If ItemModel IsNot Nothing Then
                ' With no model the getter yields 0, which the visibility rule below treats as
                ' empty.
                Return ItemModel.ContactActivityType
            End If
        End If
    End Get
    Set(value As Integer)
        If ItemModel IsNot Nothing Then
            Dim originalValue As Integer = ItemModel.ContactActivityType
            If ChangePropertyValue(Of Integer)(ItemModel.ContactActivityType, value, "ContactActivityType") = True Then
                RaisePropertyChanged("ContactActivityType")
            End If
            ItemModel.MarkAsModified()
            ' The collection flag is set only when this item was constructed with Attach set to
            ' True.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ContactActivityType", originalValue, True)
        End If

    End Set
End Property

Public ReadOnly Property ContactActivityType_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("ContactActivityType", s) = False Then
            s = XperiosLanguage.GetLanguageString("ContactActivityType", _
                    "Contact Activity Type")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property ContactActivityType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ContactActivityType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        ' For an Integer, comparing with Nothing means comparing with 0. A type of
                        ' 0 therefore hides the field while browsing, while any other value, or
                        ' any other view mode, shows it.
                        If ContactActivityType = Nothing Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property ContactActivityType_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("ContactActivityType")
        If s = "" Then
            s = "Enter ContactActivityType"
        End If
        Return s
    End Get
End Property

#End Region ' ContactActivityType

#Region " ContactID "
''' <summary>
''' Same pass-through pattern as the other Guid fields, read from the item table.
''' </summary>
<VSEditor("tblContactActivityItem", "ContactID")>
Public Property ContactID As Guid
    Get
        If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            End If
        End If
    End Get
    Set(value As Guid)
        If ItemModel IsNot Nothing Then
            Dim originalValue As Guid = ItemModel.ContactID
            If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") = True Then
                RaisePropertyChanged("ContactID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ContactID", originalValue, True)
        End If

    End Set
End Property

Public ReadOnly Property ContactID_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("ContactID", s) = False Then
            s = XperiosLanguage.GetLanguageString("ContactID", _
                    "Contact ID")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property ContactID_Visible As Boolean
    Get
        ' Shown in both view modes; only the hook can hide it.
        Select Case UserCodeCheckVisibility("ContactID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        Return True
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property ContactID_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("ContactID")
        If s = "" Then
            s = "Enter ContactID"
        End If
        Return s
    End Get
End Property

#End Region ' ContactID

#Region " DateStamp "
''' <summary>
''' A user formatter may supply the text. Otherwise the date is rendered as two-digit day,
''' abbreviated month name and two-digit year, using the UI culture, so month names follow the
''' user's interface language.
''' </summary>
Public ReadOnly Property DateStamp_Formatted As String
    Get
        Dim myValue As String = ""
        If UserGetFormattedValue("DateStamp", myValue) = False Then
            ' Date is a value type, so an unset stamp arrives as DateTime.MinValue and is printed
            ' with the same pattern rather than left blank.
            myValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, _
                     "{0:dd-MMM-yy}", _
                     DateStamp)
        End If
        Return myValue
    End Get
End Property
<VSEditor("tblContactActivity", "DateStamp")>
Public Property DateStamp As Date
    Get
        If Bootstrapper.IsDesignMode Then
            ' CDate parses this text with the current culture's rules.
            Return CDate("01-Jan-2000")
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.DateStamp
            End If
        End If
    End Get
    Set(value As Date)
        If ItemModel IsNot Nothing Then
            Dim originalValue As Date = ItemModel.DateStamp
            If ChangePropertyValue(Of Date)(ItemModel.DateStamp, value, "DateStamp") = True Then
                RaisePropertyChanged("DateStamp")
                ' DateStamp_Formatted is derived from DateStamp, so both notifications go out
                ' together; DateStamp_Visible is not raised here.
                RaisePropertyChanged("DateStamp_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("DateStamp", originalValue, True)
        End If

    End Set
End Property

Public ReadOnly Property DateStamp_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("DateStamp", s) = False Then
            s = XperiosLanguage.GetLanguageString("DateStamp", _
                    "Date Stamp")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property DateStamp_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DateStamp")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        ' A Date compared with Nothing is compared with DateTime.MinValue, so an
                        ' unset stamp hides the field while browsing.
                        If DateStamp = Nothing Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property DateStamp_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("DateStamp")
        If s = "" Then
            s = "Enter DateStamp"
        End If
        Return s
    End Get
End Property

#End Region ' DateStamp

#Region " FirstName "
''' <summary>
''' The attribute carries a MaxLength of 30; the setter does not check the length itself.
''' </summary>
<VSEditor("tblContact", "FirstName", MaxLength:=30)>
Public Property FirstName As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
        Else
            If ItemModel IsNot Nothing Then
                ' With no model the getter yields Nothing, which the visibility and tooltip
                ' comparisons treat as "".
                Return ItemModel.FirstName
            End If
        End If
    End Get
    Set(value As String)
        If ItemModel IsNot Nothing Then
            ' Nothing is ignored for string fields: the stored value and every modified flag stay
            ' unchanged. Assign "" to clear the field instead.
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.FirstName
                If ChangePropertyValue(Of String)(ItemModel.FirstName, value, "FirstName") = True Then
                    RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("FirstName", originalValue, True)
            End If
        End If

    End Set
End Property

Public ReadOnly Property FirstName_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("FirstName", s) = False Then
            s = XperiosLanguage.GetLanguageString("FirstName", _
                    "First Name")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property FirstName_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("FirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        ' VB string comparison treats Nothing as equal to "", so a missing or
                        ' empty first name hides the field while browsing.
                        If FirstName = "" Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property FirstName_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("FirstName")
        If s = "" Then
            s = "Enter FirstName"
        End If
        Return s
    End Get
End Property

#End Region ' FirstName

#Region " LastName "
''' <summary>
''' Follows the FirstName rules: MaxLength 30 in the attribute, Nothing ignored by the setter,
''' hidden while browsing when empty.
''' </summary>
<VSEditor("tblContact", "LastName", MaxLength:=30)>
Public Property LastName As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            End If
        End If
    End Get
    Set(value As String)
        If ItemModel IsNot Nothing Then
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.LastName
                If ChangePropertyValue(Of String)(ItemModel.LastName, value, "LastName") = True Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("LastName", originalValue, True)
            End If
        End If

    End Set
End Property

Public ReadOnly Property LastName_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("LastName", s) = False Then
            s = XperiosLanguage.GetLanguageString("LastName", _
                    "Last Name")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property LastName_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("LastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        If LastName = "" Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property LastName_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("LastName")
        If s = "" Then
            s = "Enter LastName"
        End If
        Return s
    End Get
End Property

#End Region ' LastName

#Region " PlainContent "
''' <summary>
''' The attribute allows up to 10000 characters, again not enforced by the setter.
''' </summary>
<VSEditor("tblContactActivity", "PlainContent", MaxLength:=10000)>
Public Property PlainContent As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(PlainContent Value)"
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.PlainContent
            End If
        End If
    End Get
    Set(value As String)
        If ItemModel IsNot Nothing Then
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.PlainContent
                If ChangePropertyValue(Of String)(ItemModel.PlainContent, value, "PlainContent") = True Then
                    RaisePropertyChanged("PlainContent")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("PlainContent", originalValue, True)
            End If
        End If

    End Set
End Property

Public ReadOnly Property PlainContent_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("PlainContent", s) = False Then
            s = XperiosLanguage.GetLanguageString("PlainContent", _
                    "Plain Content")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property PlainContent_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("PlainContent")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        ' Empty or missing content hides the field only in browsing mode.
                        If PlainContent = "" Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property PlainContent_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("PlainContent")
        If s = "" Then
            s = "Enter PlainContent"
        End If
        Return s
    End Get
End Property

#End Region ' PlainContent

#Region " Subject "
''' <summary>
''' The attribute gives a MaxLength of 150; the setter stores whatever non-Nothing text it receives.
''' </summary>
<VSEditor("tblContactActivity", "Subject", MaxLength:=150)>
Public Property Subject As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(Subject Value)"
        Else
            If ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            End If
        End If
    End Get
    Set(value As String)
        If ItemModel IsNot Nothing Then
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.Subject
                If ChangePropertyValue(Of String)(ItemModel.Subject, value, "Subject") = True Then
                    RaisePropertyChanged("Subject")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified("Subject", originalValue, True)
            End If
        End If

    End Set
End Property

Public ReadOnly Property Subject_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("Subject", s) = False Then
            ' Here the fallback text is the same as the lookup key.
            s = XperiosLanguage.GetLanguageString("Subject", _
                    "Subject")

        End If
        Return s
    End Get
End Property

Public ReadOnly Property Subject_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Subject")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        If Subject = "" Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property Subject_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("Subject")
        If s = "" Then
            s = "Enter Subject"
        End If
        Return s
    End Get
End Property

#End Region ' Subject

#Region " ViewedDate "
''' <summary>
''' Unlike DateStamp_Formatted, this yields "" when ViewedDate has no value and no user formatter
''' answers, so an unset date shows as blank.
''' </summary>
Public ReadOnly Property ViewedDate_Formatted As String
    Get
        Dim myValue As String = ""
        If UserGetFormattedValue("ViewedDate", myValue) = False Then
            If ViewedDate.HasValue Then
                myValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, _
                         "{0:dd-MMM-yy}", _
                         ViewedDate)
            End If
        End If
        Return myValue
    End Get
End Property
<VSEditor("tblContactActivityItem", "ViewedDate")>
Public Property ViewedDate As Date?
    Get
        ' Returning a date in design mode makes ViewedDate_IsChecked read as checked on design
        ' surfaces.
        If Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
        Else
            If ItemModel IsNot Nothing Then
                ' The model's nullable value is copied only when set. With no model, control drops
                ' to the final Return Nothing, giving an empty Date?.
                If ItemModel.ViewedDate.HasValue = True Then
                    Return ItemModel.ViewedDate
                Else
                    Return Nothing
                End If
            End If
        End If
        Return Nothing
    End Get
    Set(value As Date?)
        If ItemModel IsNot Nothing Then
            Dim originalValue As Date? = ItemModel.ViewedDate
            ' ViewedDate_Visible is raised here as well, because its browsing-mode result depends
            ' on whether a date is present.
            If ChangePropertyValue(Of Date?)(ItemModel.ViewedDate, value, "ViewedDate") = True Then
                RaisePropertyChanged("ViewedDate")
                RaisePropertyChanged("ViewedDate_Formatted")
                RaisePropertyChanged("ViewedDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ViewedDate", originalValue, True)
        End If

    End Set
End Property

Public ReadOnly Property ViewedDate_Label() As String
    Get
        Dim s As String = ""
        If UserGetLabelDsc("ViewedDate", s) = False Then
            s = XperiosLanguage.GetLanguageString("ViewedDate", _
                    "Viewed Date")

        End If
        Return s
    End Get
End Property

    ''' <summary>
    ''' Checkbox view over ViewedDate: checked means a date is present. Checking stores today's date
    ''' with the time dropped, and unchecking clears it. Checking an already-checked box overwrites
    ''' the stored date with today's.
    ''' </summary>
    Public Property ViewedDate_IsChecked As Boolean
    Get
        Return ViewedDate.HasValue
    End Get
    Set(Value As Boolean)
        Dim oldValue As Boolean = ViewedDate.HasValue
        If Value = False Then
            ' Goes through the ViewedDate setter, which handles the model, item and collection
            ' flags and the ViewedDate notifications.
            ViewedDate = Nothing
        Else
            ViewedDate = Date.Now.Date
        End If
        ' These notifications and the PropertyModified call run even when nothing changed, or when
        ' the inner assignment was dropped for lack of a model.
        RaisePropertyChanged("ViewedDate_IsChecked")
        RaisePropertyChanged("ViewedDate_Visible")
        ' Logs the previous checked state separately from the ViewedDate entry that the inner
        ' setter has already recorded.
        PropertyModified("ViewedDate_IsChecked", oldValue, True)
    End Set
End Property

Public ReadOnly Property ViewedDate_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ViewedDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.AutoViewMode
                Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.Browsing
                        ' While browsing, the field is hidden when no date is set; other view
                        ' modes always show it.
                        If Not ViewedDate.HasValue Then   ' Condition should check property value and not the visible property
                            Return False
                        Else
                            Return True
                        End If
                    Case Else
                        Return True
                End Select
        End Select
        Return False
    End Get
End Property
Public ReadOnly Property ViewedDate_ToolTip() As String
    Get
        Dim s As String = Me.UserDefinedToolTip("ViewedDate")
        If s = "" Then
            s = "Enter ViewedDate"
        End If
        Return s
    End Get
End Property

#End Region ' ViewedDate


#End Region ' Model Values

#Region " Parent Properties "

''' <summary>
''' A missing collection returns Nothing instead of throwing, for example on an item built without a
''' parent.
''' </summary>
Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
        If ParentCollection Is Nothing Then Return Nothing
        Return ParentCollection.ParentUpdateableViewModel
    End Get
End Property

''' <summary>
''' Same null-safe pass-through to the collection as ParentUpdateableViewModel.
''' </summary>
Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
        If ParentCollection Is Nothing Then Return Nothing
        Return ParentCollection.ParentContainerViewModel
    End Get
End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' In design mode the collection argument is ignored, so the item has no parent and is never
    ''' attached. Outside design mode, the parent link and Attached flag are set before
    ''' InitialiseViewModel and DefineMenuToolBar are called.
    ''' </summary>
    Public Sub New(ParentCollection As ContactActivity_SelectEmailTextSecureMessagesSentViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' With Attach set to True, the item adds itself to the collection's VmList and its
            ' setters later flag the collection modified. With False it only keeps the reference.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If
        ' The item type text is in place before InitialiseViewModel and DefineMenuToolBar run, in
        ' design mode as well.
        MyBase.ItemTypeDsc = "ContactActivity_SelectEmailTextSecureMessagesSents"
        Me.InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Every read builds a new instance with its own new collection and an empty model. Outside
    ''' design mode, that instance attaches itself to the new collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivity_SelectEmailTextSecureMessagesSentViewModel_DesignMode As ContactActivity_SelectEmailTextSecureMessagesSentViewModel
        Get
            Dim myViewModel As New ContactActivity_SelectEmailTextSecureMessagesSentViewModel(New ContactActivity_SelectEmailTextSecureMessagesSentViewModelCollection, True)
            Dim myModel As New ContactActivity_SelectEmailTextSecureMessagesSentModel
            ' Assigning ItemModelBase directly raises no notifications. Outside design mode the
            ' field getters then return the empty model's values; in design mode they return the
            ' fixed placeholders.
            myViewModel.ItemModelBase = myModel
            Return myViewModel
        End Get
    End Property


#End Region


End Class
