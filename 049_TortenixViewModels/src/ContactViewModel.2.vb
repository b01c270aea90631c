' Exposes a contact record's phone, address, date, category and notes fields as bindable
' properties, each with companion caption, visibility and tooltip properties for the card's
' editor. Every field getter returns a placeholder in design mode, otherwise reads the loaded
' ItemModel, then falls back to LKContactViewModel.GetValue and finally to Nothing. Setters pass
' the new value through ChangePropertyValue, raise change notifications only when it reports a
' change, and then always call PropertyModified with the prior value. Companion properties ask
' user hooks first and fall back to built-in defaults; date fields add formatted text,
' ActiveToDate adds a checkbox toggle, and Notes loads lazily through ReadNotes.
Imports System.Data.SqlClient
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models


Partial Public Class ContactViewModel
   Inherits RecordCardBaseViewModel(Of ContactModel)

#Region "Fields"

   ''' <summary>
   ''' The getter checks its sources in a fixed order: design mode comes before real data, and a
   ''' loaded ItemModel comes before the lookup view model. A card with a model therefore never
   ''' consults LKContactViewModel, and with neither present the field reads as Nothing.
   ''' </summary>
   <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
   Public Property [LandLine2]() As String
      Get
         ' In design mode this returns a bracketed placeholder naming the field, so layouts show
         ' text without a loaded record.
         If isDesignMode Then Return "(LandLine2 Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.LandLine2
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            ' GetValue is keyed by the column name as a literal string, so renaming the field
            ' means changing this string in step.
            Return Me.LKContactViewModel.GetValue(Of String)("LandLine2")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         ' A Nothing assignment is dropped before anything else runs, so no notification or
         ' modification record occurs; only a string value, including an empty one, reaches the
         ' lines below.
         If value Is Nothing Then Exit Property
         ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
         ' what the field held before this assignment.
         Dim was As String = ItemModel.[LandLine2]
         ' Bindings are told about LandLine2 only when ChangePropertyValue returns True.
         ' PropertyModified on the next line runs even when the value is unchanged.
         If ChangePropertyValue(ItemModel.[LandLine2], value, "LandLine2") Then RaisePropertyChanged("LandLine2")
         PropertyModified("LandLine2", was)
      End Set
   End Property

   Public ReadOnly Property [LandLine2_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("LandLine2", ret) Then
            ret = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
         End If
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Hide and Show from UserCodeCheckVisibility override the view mode outright. Auto hides the
   ''' field only in View mode when it is empty, and any other enum result hides it.
   ''' </summary>
   Public ReadOnly Property [LandLine2_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("LandLine2")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' VB string equality treats Nothing as equal to "", so a LandLine2 of Nothing also
               ' hides the field in View mode. In any other ViewMode it stays visible.
               If ViewMode = ViewModeEnum.View _
                    AndAlso LandLine2 = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A Nothing or an empty result from UserDefinedToolTip both compare equal to "" here, so either
   ''' one falls back to the generic prompt.
   ''' </summary>
   Public ReadOnly Property [LandLine2_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("LandLine2")
         If ret = "" Then ret = "Enter LandLine2"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Mobile1 uses the same read order as LandLine2 (placeholder, ItemModel, LKContactViewModel,
   ''' Nothing) and is declared with MaxLength 20 in its editor attribute.
   ''' </summary>
   <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
   Public Property [Mobile1]() As String
      Get
         If isDesignMode Then Return "(Mobile1 Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.Mobile1
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("Mobile1")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         ' A Nothing value is ignored here as well, so clearing the number takes an empty string
         ' rather than Nothing.
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[Mobile1]
         If ChangePropertyValue(ItemModel.[Mobile1], value, "Mobile1") Then RaisePropertyChanged("Mobile1")
         PropertyModified("Mobile1", was)
      End Set
   End Property

   Public ReadOnly Property [Mobile1_Label]() As String
      Get
         Dim ret As String = ""
         ' If the hook declines, the fallback caption is Mobile 1, looked up under the key
         ' Mobile1.
         If Not UserGetLabelDsc("Mobile1", ret) Then
            ret = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [Mobile1_Visible]() As Boolean
      Get
         ' Worked case: the hook returns Auto and Mobile1 is empty. In View mode the result is
         ' False; the same record in any other ViewMode returns True.
         Select Case UserCodeCheckVisibility("Mobile1")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               If ViewMode = ViewModeEnum.View _
                    AndAlso Mobile1 = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [Mobile1_ToolTip]() As String
      Get
         ' A hook-supplied tooltip wins; otherwise the prompt names the raw property, Enter
         ' Mobile1, not the spaced caption.
         Dim ret As String = Me.UserDefinedToolTip("Mobile1")
         If ret = "" Then ret = "Enter Mobile1"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Mobile2 mirrors Mobile1, with the same 20-character declaration and the same fallback chain
   ''' for its value.
   ''' </summary>
   <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
   Public Property [Mobile2]() As String
      Get
         If isDesignMode Then Return "(Mobile2 Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.Mobile2
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("Mobile2")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[Mobile2]
         ' The notification names Mobile2 only; no derived property depends on this field, so
         ' nothing else is raised.
         If ChangePropertyValue(ItemModel.[Mobile2], value, "Mobile2") Then RaisePropertyChanged("Mobile2")
         PropertyModified("Mobile2", was)
      End Set
   End Property

   Public ReadOnly Property [Mobile2_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("Mobile2", ret) Then
            ret = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [Mobile2_Visible]() As Boolean
      Get
         ' Under Auto, an empty Mobile2 is hidden in View mode regardless of whether Mobile1 holds
         ' a value.
         Select Case UserCodeCheckVisibility("Mobile2")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               If ViewMode = ViewModeEnum.View _
                    AndAlso Mobile2 = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [Mobile2_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("Mobile2")
         If ret = "" Then ret = "Enter Mobile2"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Address columns are declared with MaxLength 50, wider than the 20 used by the phone fields.
   ''' </summary>
   <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
   Public Property [AddressLine1]() As String
      Get
         If isDesignMode Then Return "(AddressLine1 Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.AddressLine1
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("AddressLine1")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         ' A Nothing assignment leaves AddressLine1 untouched and records no modification.
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[AddressLine1]
         If ChangePropertyValue(ItemModel.[AddressLine1], value, "AddressLine1") Then RaisePropertyChanged("AddressLine1")
         PropertyModified("AddressLine1", was)
      End Set
   End Property

   Public ReadOnly Property [AddressLine1_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("AddressLine1", ret) Then
            ret = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [AddressLine1_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AddressLine1")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' Only an exact empty string or Nothing counts as empty: an AddressLine1 holding a
               ' single space is not equal to "", so it stays visible in View mode.
               If ViewMode = ViewModeEnum.View _
                    AndAlso AddressLine1 = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [AddressLine1_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("AddressLine1")
         If ret = "" Then ret = "Enter AddressLine1"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' AddressLine2 follows the same pattern and 50-character declaration as AddressLine1.
   ''' </summary>
   <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
   Public Property [AddressLine2]() As String
      Get
         If isDesignMode Then Return "(AddressLine2 Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.AddressLine2
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("AddressLine2")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[AddressLine2]
         ' ChangePropertyValue also receives the field name, so any change tracking it performs is
         ' recorded under AddressLine2.
         If ChangePropertyValue(ItemModel.[AddressLine2], value, "AddressLine2") Then RaisePropertyChanged("AddressLine2")
         PropertyModified("AddressLine2", was)
      End Set
   End Property

   Public ReadOnly Property [AddressLine2_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("AddressLine2", ret) Then
            ret = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [AddressLine2_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("AddressLine2")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               If ViewMode = ViewModeEnum.View _
                    AndAlso AddressLine2 = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [AddressLine2_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("AddressLine2")
         If ret = "" Then ret = "Enter AddressLine2"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Town is declared with MaxLength 50 like the address lines.
   ''' </summary>
   <VSEditor("tblContact", "Town", MaxLength:=50)>
   Public Property [Town]() As String
      Get
         If isDesignMode Then Return "(Town Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.Town
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("Town")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[Town]
         If ChangePropertyValue(ItemModel.[Town], value, "Town") Then RaisePropertyChanged("Town")
         PropertyModified("Town", was)
      End Set
   End Property

   Public ReadOnly Property [Town_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("Town", ret) Then
            ' The key and the default text are both Town, so the fallback caption matches the
            ' column name.
            ret = EnsembleViewModel.GetTextString("Town", "Town")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [Town_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("Town")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               If ViewMode = ViewModeEnum.View _
                    AndAlso Town = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [Town_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("Town")
         If ret = "" Then ret = "Enter Town"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' County is declared with MaxLength 50 and reads through the same fallback chain as the other
   ''' text fields.
   ''' </summary>
   <VSEditor("tblContact", "County", MaxLength:=50)>
   Public Property [County]() As String
      Get
         If isDesignMode Then Return "(County Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.County
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("County")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[County]
         If ChangePropertyValue(ItemModel.[County], value, "County") Then RaisePropertyChanged("County")
         PropertyModified("County", was)
      End Set
   End Property

   Public ReadOnly Property [County_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("County", ret) Then
            ret = EnsembleViewModel.GetTextString("County", "County")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [County_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("County")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' Under Auto in View mode an empty County is hidden independently of Town or
               ' PostCode.
               If ViewMode = ViewModeEnum.View _
                    AndAlso County = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [County_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("County")
         If ret = "" Then ret = "Enter County"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' PostCode is declared with MaxLength 10, the shortest text limit apart from CountryCode.
   ''' </summary>
   <VSEditor("tblContact", "PostCode", MaxLength:=10)>
   Public Property [PostCode]() As String
      Get
         If isDesignMode Then Return "(PostCode Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.PostCode
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("PostCode")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[PostCode]
         If ChangePropertyValue(ItemModel.[PostCode], value, "PostCode") Then RaisePropertyChanged("PostCode")
         PropertyModified("PostCode", was)
      End Set
   End Property

   Public ReadOnly Property [PostCode_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("PostCode", ret) Then
            ret = EnsembleViewModel.GetTextString("PostCode", "Post Code")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [PostCode_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("PostCode")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               If ViewMode = ViewModeEnum.View _
                    AndAlso PostCode = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [PostCode_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("PostCode")
         If ret = "" Then ret = "Enter PostCode"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' CountryCode is declared with MaxLength 3.
   ''' </summary>
   <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
   Public Property [CountryCode]() As String
      Get
         If isDesignMode Then Return "(CountryCode Value)"
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.CountryCode
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("CountryCode")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[CountryCode]
         If ChangePropertyValue(ItemModel.[CountryCode], value, "CountryCode") Then RaisePropertyChanged("CountryCode")
         PropertyModified("CountryCode", was)
      End Set
   End Property

   Public ReadOnly Property [CountryCode_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("CountryCode", ret) Then
            ret = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [CountryCode_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("CountryCode")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' A CountryCode of Nothing or "" hides the field in View mode when the hook returns
               ' Auto.
               If ViewMode = ViewModeEnum.View _
                    AndAlso CountryCode = "" Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [CountryCode_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("CountryCode")
         If ret = "" Then ret = "Enter CountryCode"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' The UserGetFormattedValue hook may supply the text. Otherwise the date is rendered with the
   ''' dd-MMM-yy pattern in the current UI culture: two-digit day, the culture's abbreviated month
   ''' name, two-digit year. An unset CreatedDate is the default Date and still produces text rather
   ''' than an empty string.
   ''' </summary>
   Public ReadOnly Property [CreatedDate_Formatted]() As String
      Get
         Dim ret As String = ""
         If Not UserGetFormattedValue("CreatedDate", ret) Then
            ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CreatedDate)
         End If
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Design mode returns a fixed date parsed from a string. Without a model or lookup, Return
   ''' Nothing yields the default Date value rather than a null, because Date is a value type.
   ''' </summary>
   <VSEditor("tblContact", "CreatedDate")>
   Public Property [CreatedDate]() As Date
      Get
         If isDesignMode Then Return CDate("01-Jan-2000")
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.CreatedDate
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of Date)("CreatedDate")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As Date)
         ' Date is a value type, so there is no Nothing guard: every assignment, including the
         ' default Date, goes through ChangePropertyValue.
         Dim was As Date = ItemModel.[CreatedDate]
         ' A change also raises CreatedDate_Formatted, because that text is derived from this
         ' value and bindings would otherwise keep showing the old text.
         If ChangePropertyValue(ItemModel.[CreatedDate], value, "CreatedDate") Then
            RaisePropertyChanged("CreatedDate")
            RaisePropertyChanged("CreatedDate_Formatted")
         End If
         PropertyModified("CreatedDate", was)
      End Set
   End Property

   Public ReadOnly Property [CreatedDate_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("CreatedDate", ret) Then
            ret = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [CreatedDate_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("CreatedDate")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' Comparing a Date with Nothing compares it with the default Date value, so under
               ' Auto only an unset CreatedDate hides the field in View mode.
               If ViewMode = ViewModeEnum.View _
                    AndAlso CreatedDate = Nothing Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [CreatedDate_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("CreatedDate")
         If ret = "" Then ret = "Enter CreatedDate"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Unlike CreatedDate_Formatted, this returns an empty string when ActiveToDate has no value.
   ''' When HasValue is True, String.Format receives the underlying Date, so the same dd-MMM-yy
   ''' pattern applies.
   ''' </summary>
   Public ReadOnly Property [ActiveToDate_Formatted]() As String
      Get
         Dim ret As String = ""
         If Not UserGetFormattedValue("ActiveToDate", ret) Then
            If ActiveToDate.HasValue Then
               ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActiveToDate)
            End If
         End If
         Return ret
      End Get
   End Property

   <VSEditor("tblContact", "ActiveToDate")>
   Public Property [ActiveToDate]() As Date?
      Get
         ' CDate produces a Date that widens to Date? here, so design mode always shows a value.
         If isDesignMode Then Return CDate("01-Jan-2000")
         If Me.ItemModel IsNot Nothing Then
            If ItemModel.ActiveToDate.HasValue Then
               Return ItemModel.ActiveToDate
            Else
               Return Nothing
            End If
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of Date?)("ActiveToDate")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As Date?)
         ' There is no null guard, so assigning Nothing clears the date; the checkbox property
         ' below relies on this to remove it. A change raises both ActiveToDate and
         ' ActiveToDate_Formatted.
         Dim was As Date? = ItemModel.[ActiveToDate]
         If ChangePropertyValue(ItemModel.[ActiveToDate], value, "ActiveToDate") Then
            RaisePropertyChanged("ActiveToDate")
            RaisePropertyChanged("ActiveToDate_Formatted")
         End If
         PropertyModified("ActiveToDate", was)
      End Set
   End Property

   Public ReadOnly Property [ActiveToDate_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("ActiveToDate", ret) Then
            ret = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
         End If
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' This works as a checkbox over the nullable date: it reads as checked exactly when
   ''' ActiveToDate has a value.
   ''' </summary>
   Public Property [ActiveToDate_IsChecked]() As Boolean
      Get
         Return ActiveToDate.HasValue
      End Get
      Set(ByVal value As Boolean)
         Dim was As Boolean = ActiveToDate.HasValue
         ' Assigning through the ActiveToDate property rather than the model runs that setter, so
         ' its notifications and its own PropertyModified also fire. Setting True while already
         ' checked replaces any stored date with today's date at midnight.
         If Not value Then
            ActiveToDate = Nothing
         Else
            ActiveToDate = DateTime.Now.Date
         End If
         ' These notifications are raised unconditionally, even when the checked state did not
         ' change. PropertyModified is keyed ActiveToDate_IsChecked with the previous HasValue,
         ' separate from the entry the ActiveToDate setter already made.
         RaisePropertyChanged("ActiveToDate_IsChecked")
         RaisePropertyChanged("ActiveToDate_Visible")
         PropertyModified("ActiveToDate_IsChecked", was)
      End Set
   End Property

   Public ReadOnly Property [ActiveToDate_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ActiveToDate")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' Under Auto in View mode the field is hidden exactly when the date is unset.
               ' Unchecking ActiveToDate_IsChecked therefore hides it, which is why that setter
               ' raises ActiveToDate_Visible.
               If ViewMode = ViewModeEnum.View _
                    AndAlso Not ActiveToDate.HasValue Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [ActiveToDate_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("ActiveToDate")
         If ret = "" Then ret = "Enter ActiveToDate"
         Return ret
      End Get
   End Property

   <VSEditor("tblContact", "ContactCategory")>
   Public Property [ContactCategory]() As Integer
      Get
         ' Design mode shows category 1. Return Nothing on an Integer yields 0, so a card with
         ' neither model nor lookup reports category 0.
         If isDesignMode Then Return 1
         If Me.ItemModel IsNot Nothing Then
            Return ItemModel.ContactCategory
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of Integer)("ContactCategory")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As Integer)
         ' Integer is a value type, so there is no Nothing guard and every assignment reaches
         ' ChangePropertyValue and PropertyModified.
         Dim was As Integer = ItemModel.[ContactCategory]
         If ChangePropertyValue(ItemModel.[ContactCategory], value, "ContactCategory") Then RaisePropertyChanged("ContactCategory")
         PropertyModified("ContactCategory", was)
      End Set
   End Property

   Public ReadOnly Property [ContactCategory_Label]() As String
      Get
         Dim ret As String = ""
         If Not UserGetLabelDsc("ContactCategory", ret) Then
            ret = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
         End If
         Return ret
      End Get
   End Property

   Public ReadOnly Property [ContactCategory_Visible]() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ContactCategory")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Auto

               ' ContactCategory = Nothing compares with 0, so under Auto in View mode a category
               ' of 0 is hidden just like an unset one. Any non-zero category, including a
               ' negative one, stays visible.
               If ViewMode = ViewModeEnum.View _
                    AndAlso ContactCategory = Nothing Then
                  Return False
               End If
               Return True

            Case Else
               Return False
         End Select
      End Get
   End Property

   Public ReadOnly Property [ContactCategory_ToolTip]() As String
      Get
         Dim ret As String = Me.UserDefinedToolTip("ContactCategory")
         If ret = "" Then ret = "Enter ContactCategory"
         Return ret
      End Get
   End Property

   ''' <summary>
   ''' Notes is declared with MaxLength 10000, far beyond the other text columns, and its value is
   ''' loaded on first read rather than taken straight from the model.
   ''' </summary>
   <VSEditor("tblContact", "Notes", MaxLength:=10000)>
   Public Property [Notes]() As String
      Get
         If isDesignMode Then Return "(Notes Value)"
         If Me.ItemModel IsNot Nothing Then
            ' Records in the Insert object state skip loading. For other records, ReadNotes runs
            ' only when the notes have neither been read nor are being read, which prevents a
            ' second load from starting while one is in progress.
            If Me.ItemModel.ObjectState <> ObjectStateEnum.Insert Then
               If Not Me.ItemModel.Notes_Read AndAlso Not Me.ItemModel.Notes_Reading Then
                  Me.ReadNotes()
               End If
            End If
            ' When Notes_Reading is True, no load is started and ItemModel.Notes is returned as it
            ' currently stands.
            Return ItemModel.Notes
         ElseIf Me.LKContactViewModel IsNot Nothing Then
            Return Me.LKContactViewModel.GetValue(Of String)("Notes")
         Else
            Return Nothing
         End If
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then Exit Property
         Dim was As String = ItemModel.[Notes]
         If ChangePropertyValue(ItemModel.[Notes], value, "Notes") Then RaisePropertyChanged("Notes")
         ' Notes_Modified is set True after every non-Nothing assignment, even when
         ' ChangePropertyValue reported no change. The model is therefore flagged whenever this
         ' setter accepts a string.
         ItemModel.Notes_Modified = True
         PropertyModified("Notes", was)
      End Set
   End Property

   Public ReadOnly Property [Notes_Label]() As String
      Get
         Dim ret As String = ""
         ' If the hook declines, the caption falls back to the text looked up under the key Notes
         ' with Notes as its default.
         If Not UserGetLabelDsc("Notes", ret) Then
            ret = EnsembleViewModel.GetTextString("Notes", "Notes")
         End If
         Return ret
      End Get
   End Property
#End Region

End Class
