' Wraps one record of type DLInvoice_SelectDashboardWalletByDebtorModel as a list-item view model
' and exposes each of its fields to a UI, together with a label, a visibility flag, a tooltip and,
' for some fields, formatted text and an "is checked" flag. Every field getter reads through
' ItemModel, and every setter writes through ChangePropertyValue. After that write, the setter
' raises change notifications, marks the model, this item and (when attached) the parent
' collection as modified, and reports the old value through PropertyModified. The record lives in
' the base class's ItemModelBase, and the owning collection lives in ParentListCollection. The
' constructor wires the item into the collection but never assigns a record, so ItemModel must be
' set afterwards or every field reads as its type's default. In design mode the getters return
' fixed values and the constructor skips the collection wiring.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Public Class DLInvoice_SelectDashboardWalletByDebtorViewModel
    Inherits ListItemBaseViewModel


#Region " - [Parent Collection] "

    ''' <summary>
    ''' Shadows the base collection reference with the typed collection by casting
    ''' ParentListCollection. It returns Nothing while no collection is set, and CType fails at run
    ''' time if the base holds a collection of another type. Every setter that flags the collection
    ''' as modified, and both parent view-model lookups near the end of the class, go through this
    ''' cast.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As DLInvoice_SelectDashboardWalletByDebtorViewModelCollection
        Get
            Return CType(Me.ParentListCollection, DLInvoice_SelectDashboardWalletByDebtorViewModelCollection)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Typed view of ItemModelBase. Reading casts the base field, and writing stores straight into
    ''' it, so this property and ItemModelBase always refer to the same record. Outside design mode,
    ''' while it is Nothing, every field getter below returns its type's default and every setter
    ''' does nothing.
    ''' </summary>
    Public Shadows Property ItemModel As DLInvoice_SelectDashboardWalletByDebtorModel
        Get
            Return CType(Me.ItemModelBase, DLInvoice_SelectDashboardWalletByDebtorModel)
        End Get
        Set(value As DLInvoice_SelectDashboardWalletByDebtorModel)
            Me.ItemModelBase = value
        End Set
    End Property


#Region " - [Properties] "


#Region " - [AcademicYearNo] "

    <VSEditor("", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            ' In design mode this returns the fixed 1 without touching ItemModel, so a designer
            ' can render the field with no record loaded. With no ItemModel at run time, the Get
            ' falls off its end and VB returns the Integer default, 0.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.AcademicYearNo
            End If
        End Get

        Set(value As Integer)
            If Me.ItemModel Is Nothing = False Then
                ' The old value is captured before ChangePropertyValue writes the new one, so
                ' PropertyModified at the end of the setter receives what the field held before
                ' this assignment. Moving this line below the call would report the new value as
                ' the old one.
                Dim CurrentValue As Integer = Me.ItemModel.AcademicYearNo
                ' ChangePropertyValue decides whether the field changed. The property's own change
                ' notification is raised only when it returns True.
                If MyBase.ChangePropertyValue(Me.ItemModel.AcademicYearNo, value, "AcademicYearNo") = True Then
                    MyBase.RaisePropertyChanged("AcademicYearNo")
                End If
                ' These flagging steps run whether or not ChangePropertyValue reported a change.
                ' Assigning the value the field already holds therefore still marks the model and
                ' this item as modified, and also the parent collection when Attached is True. An
                ' unattached item never sets the collection's flag.
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The field name, the captured prior value and True go to the base class's
                ' PropertyModified. It is always called last, after the model and the modified
                ' flags are already updated.
                Me.PropertyModified(Of Integer)("AcademicYearNo", CurrentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label supplied through UserGetLabelDsc takes precedence. Only when that call returns False
    ''' is the localized string for the key "AcademicYearNo" used, with the English text given as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("AcademicYearNo", result) = False Then
                result = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' There are four outcomes. Show and Hide from UserCodeCheckVisibility are final.
            ' NotCreateMode always shows outside Create mode, and in Create mode shows only a
            ' non-zero number. Any other result hides the field. Traced in Create mode under
            ' NotCreateMode: AcademicYearNo 0 gives False, and 3 gives True.
            Select Case MyBase.UserCodeCheckVisibility("AcademicYearNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        Return (Me.AcademicYearNo = 0) = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("AcademicYearNo")
            ' VB's string = treats Nothing as equal to "", so this branch also turns a Nothing
            ' from UserDefinedToolTip into an empty string. Callers therefore get either the user
            ' tooltip or "", never Nothing.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [CardAttached] "

    <VSEditor("", "CardAttached")>
    Public Property CardAttached As Integer
        Get
            ' Same pass-through as AcademicYearNo. Design mode yields 1, and a missing model
            ' yields 0.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.CardAttached
            End If
        End Get

        Set(value As Integer)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Integer = Me.ItemModel.CardAttached
                If MyBase.ChangePropertyValue(Me.ItemModel.CardAttached, value, "CardAttached") = True Then
                    MyBase.RaisePropertyChanged("CardAttached")
                End If
                Me.ItemModel.MarkAsModified()
                ' The collection's Modified flag is touched only through ParentCollection, so an
                ' item built with Attach False leaves the collection's state alone even when it
                ' holds the collection reference.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Integer)("CardAttached", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardAttached_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("CardAttached", result) = False Then
                result = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardAttached_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("CardAttached")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode under NotCreateMode, 0 hides CardAttached and any other
                        ' integer shows it, negatives included.
                        Return (Me.CardAttached = 0) = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardAttached_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("CardAttached")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [CardType] "

    ''' <summary>
    ''' The editor attribute declares a length of 50, but nothing in this setter checks length, so a
    ''' longer string reaches the model unchanged.
    ''' </summary>
    <VSEditor("", "CardType", MaxLength:=50)>
    Public Property CardType As String
        Get
            ' The design-mode text is returned without touching ItemModel. At run time with no
            ' model, the Get ends without a Return and yields Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(CardType Value)"
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.CardType
            End If
        End Get

        Set(value As String)
            ' An assignment of Nothing is ignored entirely: the old value stays, no notification
            ' is raised and no modified flag is set. A string field can be emptied only by
            ' assigning "".
            If value Is Nothing = False Then
                If Me.ItemModel Is Nothing = False Then
                    Dim CurrentValue As String = Me.ItemModel.CardType
                    ' Only non-Nothing strings reach ChangePropertyValue, so the model's CardType
                    ' is never replaced by Nothing through this view model.
                    If MyBase.ChangePropertyValue(Me.ItemModel.CardType, value, "CardType") = True Then
                        MyBase.RaisePropertyChanged("CardType")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("CardType", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CardType_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("CardType", result) = False Then
                result = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property CardType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("CardType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' Because VB's = treats Nothing as "", a CardType of Nothing and one of ""
                        ' both hide the field in Create mode under NotCreateMode. Any other text,
                        ' even a single space, shows it.
                        Return (Me.CardType = "") = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardType_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("CardType")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [DueDate] "

    ''' <summary>
    ''' A formatter supplied through UserGetFormattedValue wins. Otherwise an empty DueDate gives
    ''' "", and a set date is written as a two-digit day, abbreviated month name and two-digit year
    ''' joined by hyphens, using the current UI culture for the month name.
    ''' </summary>
    Public ReadOnly Property DueDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("DueDate", result) = False Then
                If Me.DueDate.HasValue = True Then
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DueDate)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("", "DueDate")>
    Public Property DueDate As Date?
        Get
            ' CDate parses this text with the current culture. The line runs only in design mode.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.ItemModel Is Nothing = False Then
                ' The Else branch returns an empty Date?. Without an ItemModel the Get falls off
                ' its end, which also yields an empty Date?, so callers must check HasValue either
                ' way.
                If Me.ItemModel.DueDate.HasValue = True Then
                    Return Me.ItemModel.DueDate
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Date?)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Date? = Me.ItemModel.DueDate
                If MyBase.ChangePropertyValue(Me.ItemModel.DueDate, value, "DueDate") = True Then
                    ' Besides DueDate itself, the Formatted and Visible properties are notified
                    ' because both are computed from DueDate. Create-mode visibility depends on
                    ' whether a date is set.
                    MyBase.RaisePropertyChanged("DueDate")
                    MyBase.RaisePropertyChanged("DueDate_Formatted")
                    MyBase.RaisePropertyChanged("DueDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)("DueDate", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DueDate_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("DueDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads True exactly when DueDate holds a value. Setting True writes today's date with the
    ''' time part dropped, replacing any date already there. Setting False clears DueDate.
    ''' </summary>
    Public Property DueDate_IsChecked As Boolean
        Get
            Return Me.DueDate.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Me.DueDate.HasValue
            ' The write goes through the DueDate setter, so that setter's notifications and
            ' modified flags fire before the two notifications below. PropertyModified then
            ' reports the previous HasValue under the IsChecked name.
            Me.DueDate = If(value = False, CType(Nothing, Date?), Date.Now.Date)
            MyBase.RaisePropertyChanged("DueDate_IsChecked")
            MyBase.RaisePropertyChanged("DueDate_Visible")
            Me.PropertyModified(Of Boolean)("DueDate_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property DueDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("DueDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' Dates have no zero test. In Create mode the field is shown only once a
                        ' date is set, and any date counts, Date.MinValue included.
                        Return Me.DueDate.HasValue = True
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DueDate_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("DueDate")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [Expires] "

    ''' <summary>
    ''' The declared length is 5, not enforced by the setter. As with other strings, Nothing is
    ''' ignored and only "" clears the field.
    ''' </summary>
    <VSEditor("", "Expires", MaxLength:=5)>
    Public Property Expires As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Expires Value)"
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.Expires
            End If
        End Get

        Set(value As String)
            If value Is Nothing = False Then
                If Me.ItemModel Is Nothing = False Then
                    Dim CurrentValue As String = Me.ItemModel.Expires
                    ' The prior text captured above, which may be Nothing if the model had none,
                    ' is what PropertyModified receives.
                    If MyBase.ChangePropertyValue(Me.ItemModel.Expires, value, "Expires") = True Then
                        MyBase.RaisePropertyChanged("Expires")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("Expires", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Expires_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Expires", result) = False Then
                result = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Expires_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Expires")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' Nothing and "" are equal under VB string comparison, so either hides
                        ' Expires in Create mode under NotCreateMode.
                        Return (Me.Expires = "") = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Expires_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("Expires")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [InvoiceHeading] "

    ''' <summary>
    ''' The declared length is 255, again unchecked here. Reading with no model yields Nothing, and
    ''' writing Nothing is ignored.
    ''' </summary>
    <VSEditor("", "InvoiceHeading", MaxLength:=255)>
    Public Property InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(InvoiceHeading Value)"
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.InvoiceHeading
            End If
        End Get

        Set(value As String)
            If value Is Nothing = False Then
                If Me.ItemModel Is Nothing = False Then
                    Dim CurrentValue As String = Me.ItemModel.InvoiceHeading
                    If MyBase.ChangePropertyValue(Me.ItemModel.InvoiceHeading, value, "InvoiceHeading") = True Then
                        MyBase.RaisePropertyChanged("InvoiceHeading")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("InvoiceHeading", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceHeading_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("InvoiceHeading", result) = False Then
                result = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceHeading")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' Any non-empty heading shows the field in Create mode under
                        ' NotCreateMode. An unset or Nothing heading hides it.
                        Return (Me.InvoiceHeading = "") = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceHeading_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("InvoiceHeading")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [InvoiceTransID] "

    <VSEditor("", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid
        Get
            ' Design mode returns a fixed Guid. At run time without a model, the Get falls off its
            ' end and returns Guid.Empty, the default for the Guid structure.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.InvoiceTransID
            End If
        End Get

        Set(value As Guid)
            ' Guid is a non-nullable structure, so there is no Nothing check on the incoming value
            ' as there is for strings.
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Guid = Me.ItemModel.InvoiceTransID
                If MyBase.ChangePropertyValue(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID") = True Then
                    MyBase.RaisePropertyChanged("InvoiceTransID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("InvoiceTransID", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID", result) = False Then
                result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    ' Under NotCreateMode this field is shown in both branches, so only Hide or an
                    ' unrecognised result from UserCodeCheckVisibility hides InvoiceTransID.
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        '<NOTE>This is default logic. You can change it for this control.</NOTE>
                        Return True
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("InvoiceTransID")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [Last4Digits] "

    ''' <summary>
    ''' The declared length of 4 is not checked by the setter, and the getter returns whatever text
    ''' the model holds.
    ''' </summary>
    <VSEditor("", "Last4Digits", MaxLength:=4)>
    Public Property Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Last4Digits Value)"
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.Last4Digits
            End If
        End Get

        Set(value As String)
            ' Nothing is rejected before the model is consulted, so no modified flag is set for it
            ' even when a model is present.
            If value Is Nothing = False Then
                If Me.ItemModel Is Nothing = False Then
                    Dim CurrentValue As String = Me.ItemModel.Last4Digits
                    If MyBase.ChangePropertyValue(Me.ItemModel.Last4Digits, value, "Last4Digits") = True Then
                        MyBase.RaisePropertyChanged("Last4Digits")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("Last4Digits", CurrentValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Last4Digits_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Last4Digits", result) = False Then
                result = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4Digits")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Last4Digits_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Last4Digits")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' Hidden in Create mode under NotCreateMode while empty or Nothing. Shown
                        ' once any text is present.
                        Return (Me.Last4Digits = "") = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Last4Digits_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("Last4Digits")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [NextInstalment] "

    ''' <summary>
    ''' Without a user formatter, the value goes through a plain "{0}" with no format specifier,
    ''' using the current culture, and a null value formats as "". For example, 12.5 gives "12.5" in
    ''' a culture that uses a dot, with no currency symbol.
    ''' </summary>
    Public ReadOnly Property NextInstalment_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("NextInstalment", result) = False Then
                result = String.Format("{0}", Me.NextInstalment)
            End If
            Return result
        End Get
    End Property

    <VSEditor("", "NextInstalment")>
    Public Property NextInstalment As Decimal?
        Get
            ' Design mode returns 1, widened to Decimal?. A missing model yields an empty
            ' Decimal?, the same as a model whose NextInstalment is null.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.NextInstalment.HasValue = True Then
                    Return Me.ItemModel.NextInstalment
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Decimal?)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Decimal? = Me.ItemModel.NextInstalment
                ' The notifications for NextInstalment, its Formatted text and its Visible flag
                ' are raised only on a reported change. The modified flags below are set
                ' regardless.
                If MyBase.ChangePropertyValue(Me.ItemModel.NextInstalment, value, "NextInstalment") = True Then
                    MyBase.RaisePropertyChanged("NextInstalment")
                    MyBase.RaisePropertyChanged("NextInstalment_Formatted")
                    MyBase.RaisePropertyChanged("NextInstalment_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Decimal?)("NextInstalment", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NextInstalment_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("NextInstalment", result) = False Then
                result = XperiosLanguage.GetLanguageString("NextInstalment", "Next Instalment")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads True while NextInstalment has a value. Setting False clears it through the setter.
    ''' Setting True leaves the value untouched, so if it was null, IsChecked still reads False
    ''' afterwards; only the two notifications and PropertyModified are issued.
    ''' </summary>
    Public Property NextInstalment_IsChecked As Boolean
        Get
            Return Me.NextInstalment.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Me.NextInstalment.HasValue
            If value = False Then Me.NextInstalment = Nothing
            MyBase.RaisePropertyChanged("NextInstalment_IsChecked")
            MyBase.RaisePropertyChanged("NextInstalment_Visible")
            Me.PropertyModified(Of Boolean)("NextInstalment_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property NextInstalment_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("NextInstalment")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' The lifted comparison NextInstalment = 0 gives Nothing for a null value,
                        ' GetValueOrDefault turns that into False, and the outer = False turns it
                        ' into True. Traced in Create mode: null shows the field, 0 hides it, and
                        ' 150.75 shows it.
                        Return (Me.NextInstalment = 0).GetValueOrDefault() = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NextInstalment_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("NextInstalment")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [NextInstalmentID] "

    <VSEditor("", "NextInstalmentID")>
    Public Property NextInstalmentID As Guid?
        Get
            ' The design-mode Guid is returned as a Guid?. At run time, both a missing model and a
            ' null model field produce an empty Guid?.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.NextInstalmentID.HasValue = True Then
                    Return Me.ItemModel.NextInstalmentID
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Guid?)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Guid? = Me.ItemModel.NextInstalmentID
                If MyBase.ChangePropertyValue(Me.ItemModel.NextInstalmentID, value, "NextInstalmentID") = True Then
                    MyBase.RaisePropertyChanged("NextInstalmentID")
                    ' Visible is notified together with the value because Create-mode visibility
                    ' here depends on HasValue.
                    MyBase.RaisePropertyChanged("NextInstalmentID_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("NextInstalmentID", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NextInstalmentID_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("NextInstalmentID", result) = False Then
                result = XperiosLanguage.GetLanguageString("NextInstalmentID", "Next Instalment ID")
            End If
            Return result
        End Get
    End Property

    Public Property NextInstalmentID_IsChecked As Boolean
        Get
            Return Me.NextInstalmentID.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Me.NextInstalmentID.HasValue
            ' Both branches assign Nothing, so setting IsChecked to True or to False leaves
            ' NextInstalmentID empty, and the getter reads False after either. The value change
            ' and its flags come from the NextInstalmentID setter, followed by this property's own
            ' notifications.
            If value = False Then
                Me.NextInstalmentID = Nothing
            Else
                '<NOTE> This is the default value! You can change it here.
                Me.NextInstalmentID = Nothing
            End If
            MyBase.RaisePropertyChanged("NextInstalmentID_IsChecked")
            MyBase.RaisePropertyChanged("NextInstalmentID_Visible")
            Me.PropertyModified(Of Boolean)("NextInstalmentID_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property NextInstalmentID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("NextInstalmentID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode under NotCreateMode, the field is shown only while an ID
                        ' is present. An empty Guid? hides it.
                        Return Me.NextInstalmentID.HasValue = True
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NextInstalmentID_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("NextInstalmentID")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [OutstandingDebt] "

    ''' <summary>
    ''' Without a user formatter this uses the currency format "c". Because String.Format is called
    ''' without a provider, it uses the current culture, unlike the date fields, which pass
    ''' CurrentUICulture. A null value gives "". For example, 1234.5 under an en-US culture gives
    ''' "$1,234.50".
    ''' </summary>
    Public ReadOnly Property OutstandingDebt_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("OutstandingDebt", result) = False Then
                result = String.Format("{0:c}", Me.OutstandingDebt)
            End If
            Return result
        End Get
    End Property

    <VSEditor("", "OutstandingDebt")>
    Public Property OutstandingDebt As Decimal?
        Get
            ' Design mode yields 1 as a Decimal?. A runtime model with a null OutstandingDebt, or
            ' no model at all, yields an empty Decimal?.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.OutstandingDebt.HasValue = True Then
                    Return Me.ItemModel.OutstandingDebt
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Decimal?)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Decimal? = Me.ItemModel.OutstandingDebt
                If MyBase.ChangePropertyValue(Me.ItemModel.OutstandingDebt, value, "OutstandingDebt") = True Then
                    MyBase.RaisePropertyChanged("OutstandingDebt")
                    MyBase.RaisePropertyChanged("OutstandingDebt_Formatted")
                    ' OutstandingDebt_Formatted and OutstandingDebt_Visible are derived from this
                    ' value, so both are re-notified on a reported change.
                    MyBase.RaisePropertyChanged("OutstandingDebt_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Decimal?)("OutstandingDebt", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OutstandingDebt_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("OutstandingDebt", result) = False Then
                result = XperiosLanguage.GetLanguageString("OutstandingDebt", "Outstanding Debt")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Clearing sets OutstandingDebt to Nothing through the setter. Checking leaves an empty value
    ''' empty, so the flag reads back False until a debt amount is assigned directly.
    ''' </summary>
    Public Property OutstandingDebt_IsChecked As Boolean
        Get
            Return Me.OutstandingDebt.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Me.OutstandingDebt.HasValue
            If value = False Then Me.OutstandingDebt = Nothing
            MyBase.RaisePropertyChanged("OutstandingDebt_IsChecked")
            MyBase.RaisePropertyChanged("OutstandingDebt_Visible")
            Me.PropertyModified(Of Boolean)("OutstandingDebt_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property OutstandingDebt_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("OutstandingDebt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' A null debt makes the lifted comparison Nothing, which GetValueOrDefault
                        ' turns into False, so the field shows. Only an exact 0 hides it in Create
                        ' mode: 0 is hidden, while null and -20 are shown.
                        Return (Me.OutstandingDebt = 0).GetValueOrDefault() = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OutstandingDebt_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("OutstandingDebt")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [PaidValue] "

    ''' <summary>
    ''' Uses the same currency formatting as OutstandingDebt: current culture, "c" format, and ""
    ''' for a null value. For example, 0 gives the culture's zero currency text rather than "".
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("PaidValue", result) = False Then
                result = String.Format("{0:c}", Me.PaidValue)
            End If
            Return result
        End Get
    End Property

    <VSEditor("", "PaidValue")>
    Public Property PaidValue As Decimal?
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.PaidValue.HasValue = True Then
                    Return Me.ItemModel.PaidValue
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Decimal?)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Decimal? = Me.ItemModel.PaidValue
                ' A reported change raises the value, Formatted and Visible notifications in that
                ' order. The model and item are flagged even when nothing changed.
                If MyBase.ChangePropertyValue(Me.ItemModel.PaidValue, value, "PaidValue") = True Then
                    MyBase.RaisePropertyChanged("PaidValue")
                    MyBase.RaisePropertyChanged("PaidValue_Formatted")
                    MyBase.RaisePropertyChanged("PaidValue_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Decimal?)("PaidValue", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PaidValue", result) = False Then
                result = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same behaviour as the other nullable decimals: False clears PaidValue, and True changes
    ''' nothing, so PaidValue_IsChecked tracks whether an amount already exists.
    ''' </summary>
    Public Property PaidValue_IsChecked As Boolean
        Get
            Return Me.PaidValue.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Me.PaidValue.HasValue
            If value = False Then Me.PaidValue = Nothing
            MyBase.RaisePropertyChanged("PaidValue_IsChecked")
            MyBase.RaisePropertyChanged("PaidValue_Visible")
            Me.PropertyModified(Of Boolean)("PaidValue_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PaidValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode under NotCreateMode, a null PaidValue and any non-zero
                        ' amount show the field, and exactly 0 hides it.
                        Return (Me.PaidValue = 0).GetValueOrDefault() = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaidValue_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("PaidValue")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [PaymentSchedule] "

    <VSEditor("", "PaymentSchedule")>
    Public Property PaymentSchedule As Guid?
        Get
            ' The design-mode Guid is fixed. At run time, a missing model or a null
            ' PaymentSchedule both yield an empty Guid?.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel Is Nothing = False Then
                If Me.ItemModel.PaymentSchedule.HasValue = True Then
                    Return Me.ItemModel.PaymentSchedule
                Else
                    Return Nothing
                End If
            End If
        End Get

        Set(value As Guid?)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Guid? = Me.ItemModel.PaymentSchedule
                ' Visible is re-notified because, in Create mode, it depends on whether
                ' PaymentSchedule has a value.
                If MyBase.ChangePropertyValue(Me.ItemModel.PaymentSchedule, value, "PaymentSchedule") = True Then
                    MyBase.RaisePropertyChanged("PaymentSchedule")
                    MyBase.RaisePropertyChanged("PaymentSchedule_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("PaymentSchedule", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PaymentSchedule", result) = False Then
                result = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            End If
            Return result
        End Get
    End Property

    Public Property PaymentSchedule_IsChecked As Boolean
        Get
            Return Me.PaymentSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = Me.PaymentSchedule.HasValue
            ' As with NextInstalmentID, both branches store Nothing, so checking and unchecking
            ' both leave PaymentSchedule empty and PaymentSchedule_IsChecked reading False.
            If value = False Then
                Me.PaymentSchedule = Nothing
            Else
                '<NOTE> This is the default value! You can change it here.
                Me.PaymentSchedule = Nothing
            End If
            MyBase.RaisePropertyChanged("PaymentSchedule_IsChecked")
            MyBase.RaisePropertyChanged("PaymentSchedule_Visible")
            Me.PropertyModified(Of Boolean)("PaymentSchedule_IsChecked", CurrentValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PaymentSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' Create-mode visibility under NotCreateMode follows HasValue only, so any
                        ' Guid, including Guid.Empty, shows the field.
                        Return Me.PaymentSchedule.HasValue = True
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("PaymentSchedule")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [TransDate] "

    ''' <summary>
    ''' TransDate is not nullable, so it is always formatted, with the current UI culture for the
    ''' month name. At run time without a model it is Date.MinValue, which renders as "01-Jan-01" in
    ''' an English UI culture.
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("TransDate", result) = False Then
                result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return result
        End Get
    End Property

    <VSEditor("", "TransDate")>
    Public Property TransDate As Date
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.ItemModel Is Nothing = False Then
                ' Without a model the Get ends without a Return and yields Date.MinValue, which
                ' the visibility test below treats as unset.
                Return Me.ItemModel.TransDate
            End If
        End Get

        Set(value As Date)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Date = Me.ItemModel.TransDate
                If MyBase.ChangePropertyValue(Me.ItemModel.TransDate, value, "TransDate") = True Then
                    MyBase.RaisePropertyChanged("TransDate")
                    ' Only the value and its Formatted text are notified. TransDate_Visible
                    ' depends on the value, but no notification is raised for it here.
                    MyBase.RaisePropertyChanged("TransDate_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date)("TransDate", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TransDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' This parses left to right as (TransDate = Date.MinValue) = False, so in
                        ' Create mode under NotCreateMode the field is shown once TransDate holds
                        ' anything other than Date.MinValue.
                        Return Me.TransDate = Date.MinValue = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("TransDate")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [TransNo] "

    <VSEditor("", "TransNo")>
    Public Property TransNo As Integer
        Get
            ' Design mode yields 1, and a missing model yields 0. The setter follows the same
            ' capture, change, flag and report order as the other fields.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.TransNo
            End If
        End Get

        Set(value As Integer)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Integer = Me.ItemModel.TransNo
                If MyBase.ChangePropertyValue(Me.ItemModel.TransNo, value, "TransNo") = True Then
                    MyBase.RaisePropertyChanged("TransNo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Integer)("TransNo", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TransNo", result) = False Then
                result = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode under NotCreateMode, 0 hides TransNo and any other number
                        ' shows it.
                        Return (Me.TransNo = 0) = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransNo_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("TransNo")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#Region " - [TransValue] "

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("TransValue", result) = False Then
                ' TransValue is a non-nullable Decimal, so it always produces currency text in the
                ' current culture, and 0 shows as the culture's zero amount rather than "".
                result = String.Format("{0:c}", Me.TransValue)
            End If
            Return result
        End Get
    End Property

    <VSEditor("", "TransValue")>
    Public Property TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Me.ItemModel Is Nothing = False Then
                Return Me.ItemModel.TransValue
            End If
        End Get

        Set(value As Decimal)
            If Me.ItemModel Is Nothing = False Then
                Dim CurrentValue As Decimal = Me.ItemModel.TransValue
                ' The Formatted text is re-notified with the value because it is computed from it
                ' on every read.
                If MyBase.ChangePropertyValue(Me.ItemModel.TransValue, value, "TransValue") = True Then
                    MyBase.RaisePropertyChanged("TransValue")
                    MyBase.RaisePropertyChanged("TransValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("TransValue", CurrentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("TransValue", result) = False Then
                result = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotCreateMode
                    If MyBase.ViewMode = ViewModeEnum.Create Then
                        ' This parses as (TransValue = 0) = False. In Create mode under
                        ' NotCreateMode, 0 hides the field, while -10 or 99.99 show it.
                        Return Me.TransValue = 0 = False
                    Else
                        'Show (Update Condition) 
                        Return True
                    End If
                Case Else
                    'Hide (Manual Setting) 
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Dim result As String = MyBase.UserDefinedToolTip("TransValue")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

#End Region

#End Region

#Region " - [Related Objects] "

    ''' <summary>
    ''' The parent updateable view model is not held by this item. It is read from the parent
    ''' collection on each call and is Nothing while no collection is set.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Like the updateable lookup, this is resolved through the parent collection on every read and
    ''' returns Nothing when there is no collection.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region


#Region " - [New View Model] "

    ''' <summary>
    ''' In design mode no parent wiring happens: ParentListCollection and Attached keep their base
    ''' defaults and the item is not listed anywhere. Otherwise the collection and the Attach flag
    ''' are stored. ItemTypeDsc is set before InitialiseViewModel runs last in both modes. No record
    ''' is assigned here, so callers must set ItemModel or ItemModelBase before the field properties
    ''' return real data.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As DLInvoice_SelectDashboardWalletByDebtorViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attach decides both whether this item joins the collection's VmList and whether
            ' later setters flag the collection as modified. With Attach False the collection is
            ' referenced but never sees this item or its changes.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "DLInvoice_SelectDashboardWalletByDebtors"
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each read builds a new empty collection, a new item attached to it and a new empty model,
    ''' and then assigns the model through ItemModelBase. Run in design mode, the constructor skips
    ''' the attaching, so the new collection's VmList stays empty and only the item and model are
    ''' linked.
    ''' </summary>
    Public Shared ReadOnly Property DLInvoice_SelectDashboardWalletByDebtorViewModel_DesignMode As DLInvoice_SelectDashboardWalletByDebtorViewModel
        Get
            Dim vm As New DLInvoice_SelectDashboardWalletByDebtorViewModel(New DLInvoice_SelectDashboardWalletByDebtorViewModelCollection, True)
            Dim m As New DLInvoice_SelectDashboardWalletByDebtorModel
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property

#End Region


End Class
