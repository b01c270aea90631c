' Provides the bindable per-field properties of a purchase record: the value itself, plus a label,
' visibility flag, tooltip, formatted text or checkbox toggle where the field has one. Reads come
' from ItemModel when it is set, otherwise from LKPurchaseViewModel by column name, otherwise
' Nothing. Writes reach only ItemModel; each write then flags the model, the parent collection and
' this view model as modified and reports the pre-change value through PropertyModified. Every
' derived property first asks a user-code hook (UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip, UserGetFormattedValue) and only then falls back to a language string or a
' built-in rule. Setters raise notifications for the dependent properties so bound views re-read
' them.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.XperiosLanguage
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

   ''' <summary>
   ''' Tooltip for ResourceGroup. A non-empty result from UserDefinedToolTip is used as is. An empty
   ''' one falls back to the language string keyed "ResourceGroup_ToolTip", and the given default
   ''' text is passed to that lookup.
   ''' </summary>
   Public ReadOnly Property ResourceGroup_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("ResourceGroup")
         If Result = "" Then
            Result = GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The attribute names table tblPurchase and the column this property edits. Reading tries three
   ''' sources in a fixed order, and writing goes to one target only.
   ''' </summary>
   <VSEditor("tblPurchase", "ResourceType")>
   Public Property ResourceType As Guid?
      Get
         ' In design mode a fixed value is returned before ItemModel or LKPurchaseViewModel is
         ' touched, so the getter works with neither of them set.
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         ' ItemModel takes priority. Without it, the lookup view model is asked for the value by
         ' column name, and with neither the result is Nothing.
         If ItemModel IsNot Nothing Then
            If ItemModel.ResourceType.HasValue Then
               Return ItemModel.ResourceType
            Else
               Return Nothing
            End If
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Guid?)("ResourceType")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         ' Assignments are dropped when ItemModel is Nothing. A value that only comes from
         ' LKPurchaseViewModel cannot be changed through this setter.
         If ItemModel IsNot Nothing Then

            ' This is captured before ChangePropertyValue runs, so PropertyModified at the end
            ' receives the value as it was before the change.
            Dim OriginalValue As Guid? = ItemModel.ResourceType

            ' Notifications are raised only when ChangePropertyValue returns True.
            ' ResourceType_Visible is included because list-mode visibility depends on HasValue,
            ' and the LK property is included so the bound lookup selection is re-read.
            If ChangePropertyValue(Of Guid?)(ItemModel.ResourceType, value, "ResourceType") Then
               RaisePropertyChanged("ResourceType")
               RaisePropertyChanged("ResourceType_Visible")
               RaisePropertyChanged("ResourceType_ResourceTypeLK")
            End If

            ' These steps run even when ChangePropertyValue returned False. Assigning the current
            ' value again still marks the model and this view model as modified, and marks the
            ' parent collection too when Attached.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourceType", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' UserGetLabelDsc fills Result and returns True when user code supplies the label. Otherwise
   ''' the language string keyed by the bare column name is used, with the given default text.
   ''' </summary>
   Public ReadOnly Property ResourceType_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("ResourceType", Result) Then
            Result = GetLanguageString("ResourceType", "Resource Type")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The checkbox state is derived from the value itself, so it can never disagree with whether
   ''' ResourceType is set.
   ''' </summary>
   Public Property ResourceType_IsChecked As Boolean
      Get
         Return ResourceType.HasValue
      End Get
      Set(value As Boolean)

         ' This is the checkbox state before the change, and it is reported later through
         ' PropertyModified.
         Dim OriginalValue As Boolean = (ResourceType.HasValue)

         If value Then
            ' When there are no lookup entries, checking shows a message and assigns nothing. The
            ' IsChecked notification below still fires and the getter re-reads HasValue, so a
            ' bound checkbox drops back to unchecked.
            If AvailableResourceTypeLK.Count = 0 Then
               DisplayMessage("Select " & ResourceType_Label, "No 'Resource Types' found. Please close this form and define at least one 'Resource Type' in order to select this option")
            Else
               ' Otherwise the first entry of AvailableResourceTypeLK becomes the default
               ' selection.
               ResourceType_ResourceTypeLK = AvailableResourceTypeLK(0)
               RaisePropertyChanged("ResourceType_ResourceTypeLK")
            End If
         Else
            ' Unchecking clears the value through the ResourceType setter, so the modified flags
            ' and its notifications apply here as well.
            ResourceType = Nothing
         End If

         ' These run after every branch, including the failed empty-list case, so the checkbox and
         ' visibility always refresh.
         RaisePropertyChanged("ResourceType_IsChecked")
         RaisePropertyChanged("ResourceType_Visible")
         PropertyModified("ResourceType_IsChecked", OriginalValue, True)

      End Set
   End Property

   ''' <summary>
   ''' Hide and Show from user code win outright. For Notspecified, List mode shows the field only
   ''' when it has a value and Design mode always shows it. Any other CheckVisibilityEnum result
   ''' hides the field.
   ''' </summary>
   Public ReadOnly Property ResourceType_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ResourceType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Not ResourceType.HasValue Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         ' This line is reached only for Notspecified with a ViewMode other than List or Design,
         ' and that case shows the field.
         Return True
      End Get
   End Property

   ''' <summary>
   ''' This uses the same user-then-language fallback as the ResourceGroup tooltip, keyed
   ''' "ResourceType_ToolTip".
   ''' </summary>
   Public ReadOnly Property ResourceType_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("ResourceType")
         If Result = "" Then
            Result = GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The type is non-nullable, so the getter returns ItemModel.ServiceType directly. The setter
   ''' raises no _Visible notification because ServiceType_Visible never reads the value.
   ''' </summary>
   <VSEditor("tblPurchase", "ServiceType")>
   Public Property ServiceType As Guid
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         If ItemModel IsNot Nothing Then
            Return ItemModel.ServiceType
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Guid)("ServiceType")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid)
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As Guid = ItemModel.ServiceType

            ' A change refreshes the value and the ServiceType_ServiceTypeLK lookup binding. The
            ' modified-flag steps below run whether or not anything changed.
            If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
               RaisePropertyChanged("ServiceType")
               RaisePropertyChanged("ServiceType_ServiceTypeLK")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceType", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label is resolved like the others, falling back to "Service Type" through the language
   ''' lookup.
   ''' </summary>
   Public ReadOnly Property ServiceType_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("ServiceType", Result) Then
            Result = GetLanguageString("ServiceType", "Service Type")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' For Notspecified, both List and Design return True, so unlike the nullable fields an
   ''' empty-looking value never hides this one in list view.
   ''' </summary>
   Public ReadOnly Property ServiceType_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ServiceType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     Return True
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   Public ReadOnly Property ServiceType_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("ServiceType")
         If Result = "" Then
            Result = GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' UserGetFormattedValue can supply the whole text. Otherwise a missing date gives an empty
   ''' string and a present date is formatted with a fixed pattern.
   ''' </summary>
   Public ReadOnly Property StartDate_Formatted As String
      Get
         Dim Result As String = ""
         If Not UserGetFormattedValue("StartDate", Result) Then
            If StartDate.HasValue Then
               ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
               ' year. The month name comes from the current thread's UI culture, not its
               ' formatting culture, so it follows the display language.
               Result = String.Format(Thread.CurrentThread.CurrentUICulture,
                                      "{0:dd-MMM-yy}", StartDate)
            End If
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' StartDate is a nullable date following the same read order and write rules as ResourceType.
   ''' </summary>
   <VSEditor("tblPurchase", "StartDate")>
   Public Property StartDate As Date?
      Get
         If Bootstrapper.IsDesignMode Then
            ' Design mode returns a fixed date, so StartDate_Formatted and StartDate_Visible have
            ' something to show without a model.
            Return CDate("01-Jan-2000")
         End If
         If ItemModel IsNot Nothing Then
            If ItemModel.StartDate.HasValue Then
               Return ItemModel.StartDate
            Else
               Return Nothing
            End If
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Date?)("StartDate")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Date?)
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As Date? = ItemModel.StartDate

            ' StartDate_Formatted is refreshed along with the value because its text is derived
            ' from StartDate. StartDate_Visible is refreshed because list-mode visibility depends
            ' on HasValue.
            If ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate") Then
               RaisePropertyChanged("StartDate")
               RaisePropertyChanged("StartDate_Formatted")
               RaisePropertyChanged("StartDate_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("StartDate", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label is resolved by user code first, then from the language string "StartDate".
   ''' </summary>
   Public ReadOnly Property StartDate_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("StartDate", Result) Then
            Result = GetLanguageString("StartDate", "Start Date")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Checking stamps today's date and unchecking clears the date. The getter reflects only
   ''' HasValue.
   ''' </summary>
   Public Property StartDate_IsChecked As Boolean
      Get
         Return StartDate.HasValue
      End Get
      Set(value As Boolean)

         Dim OriginalValue As Boolean = StartDate.HasValue
         ' True assigns today's date with the time stripped, and it overwrites any date already
         ' set. The CType is needed so that If types the result as Date?. Without it, Nothing
         ' would convert to Date.MinValue and unchecking would store that date instead of
         ' clearing.
         StartDate = If(value, Now.Date, CType(Nothing, Date?))

         ' Both notifications fire after the StartDate setter has already raised its own, so the
         ' checkbox and visibility re-read the new value.
         RaisePropertyChanged("StartDate_IsChecked")
         RaisePropertyChanged("StartDate_Visible")
         PropertyModified("StartDate_IsChecked", OriginalValue, True)

      End Set
   End Property

   ''' <summary>
   ''' This follows the same rule as ResourceType_Visible: in List mode the field is hidden only
   ''' when no start date is set.
   ''' </summary>
   Public ReadOnly Property StartDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("StartDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Not StartDate.HasValue Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' A user-defined tooltip is used when non-empty, otherwise the "StartDate_ToolTip" language
   ''' string.
   ''' </summary>
   Public ReadOnly Property StartDate_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("StartDate")
         If Result = "" Then
            Result = GetLanguageString("StartDate_ToolTip", "Enter Start Date")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' UserGetFormattedValue can override the text. Otherwise only the code "A" maps to "Active",
   ''' and Nothing or any other code yields an empty string.
   ''' </summary>
   Public ReadOnly Property Status_Formatted As String
      Get
         Dim Result As String = ""
         If Not UserGetFormattedValue("Status", Result) Then
            If Status Is Nothing Then
               Result = ""
            Else
               Select Case Status
                  Case "A"
                     Result = "Active"
                  Case Else
                     Result = ""
               End Select
            End If
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Status holds a one-character code (MaxLength 1), and Status_Formatted turns it into display
   ''' text.
   ''' </summary>
   <VSEditor("tblPurchase", "Status", MaxLength:=1)>
   Public Property Status As String
      Get
         If Bootstrapper.IsDesignMode Then
            ' Design mode returns "A", which Status_Formatted shows as "Active" unless user code
            ' overrides the formatting.
            Return "A"
         End If
         If ItemModel IsNot Nothing Then
            Return ItemModel.Status
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of String)("Status")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' Assigning Nothing is ignored entirely: there is no model change, no notification and no
         ' modified flag. An empty string is not Nothing, so it passes this guard and is stored.
         If value Is Nothing Then
            Exit Property
         End If
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As String = ItemModel.Status

            ' Status_Formatted is raised with the value because its text is derived from the code.
            If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
               RaisePropertyChanged("Status")
               RaisePropertyChanged("Status_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Status", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label falls back to the language string "Status" with default "Status".
   ''' </summary>
   Public ReadOnly Property Status_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Status", Result) Then
            Result = GetLanguageString("Status", "Status")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' For Notspecified in List mode, the field is hidden when Status = "". In VB, string comparison
   ''' treats Nothing as equal to "", so a missing status is hidden too.
   ''' </summary>
   Public ReadOnly Property Status_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Status")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Status = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' This has no view-mode or value check: Notspecified shows the control, and only an explicit
   ''' Hide or an unlisted enum value hides it.
   ''' </summary>
   Public ReadOnly Property Status_Active_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Status_Active")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Return True
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' The default tooltip text here is a description rather than the usual "Enter ..." prompt. The
   ''' lookup order is unchanged: user tooltip first, then the language string.
   ''' </summary>
   Public ReadOnly Property Status_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("Status")
         If Result = "" Then
            Result = GetLanguageString("Status_ToolTip", "Current Status of the Hire")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Tags is free text of up to 4000 characters (MaxLength). The getter follows the usual
   ''' ItemModel-then-lookup order, and design mode returns a fixed sample string.
   ''' </summary>
   <VSEditor("tblPurchase", "Tags", MaxLength:=4000)>
   Public Property Tags As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(Tags Value)"
         End If
         If ItemModel IsNot Nothing Then
            Return ItemModel.Tags
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of String)("Tags")
         Else
            Return Nothing
         End If
      End Get
      Set(value As String)
         ' As with Status, assigning Nothing is ignored, so Tags cannot be reset to Nothing
         ' through this setter, only set to an empty string.
         If value Is Nothing Then
            Exit Property
         End If
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As String = ItemModel.Tags

            ' Only Tags itself is notified. Tags_Visible also reads the value in List mode but is
            ' not raised here.
            If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then
               RaisePropertyChanged("Tags")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Tags", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label resolves user code first, then the "Tags" language string.
   ''' </summary>
   Public ReadOnly Property Tags_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Tags", Result) Then
            Result = GetLanguageString("Tags", "Tags")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' For Notspecified in List mode, the field is hidden when Tags is empty or Nothing, both of
   ''' which compare equal to "". Design mode and other view modes show it.
   ''' </summary>
   Public ReadOnly Property Tags_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Tags")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Tags = "" Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' A user-defined tooltip is used when non-empty, otherwise the "Tags_ToolTip" language string.
   ''' </summary>
   Public ReadOnly Property Tags_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("Tags")
         If Result = "" Then
            Result = GetLanguageString("Tags_ToolTip", "Enter Tags")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Term1InvoiceLineID is a nullable Guid with the same read order and write rules as
   ''' ResourceType, including the fixed design-mode value.
   ''' </summary>
   <VSEditor("tblPurchase", "Term1InvoiceLineID")>
   Public Property Term1InvoiceLineID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         If ItemModel IsNot Nothing Then
            If ItemModel.Term1InvoiceLineID.HasValue Then
               Return ItemModel.Term1InvoiceLineID
            Else
               Return Nothing
            End If
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Guid?)("Term1InvoiceLineID")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As Guid? = ItemModel.Term1InvoiceLineID

            ' _Visible is raised because list-mode visibility depends on HasValue, and the Term1
            ' LK property is raised so its lookup binding is re-read.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term1InvoiceLineID, value, "Term1InvoiceLineID") Then
               RaisePropertyChanged("Term1InvoiceLineID")
               RaisePropertyChanged("Term1InvoiceLineID_Visible")
               RaisePropertyChanged("Term1InvoiceLineID_Term1InvoiceLineIDLK")
            End If

            ' These run even when the value did not change, so every assignment with ItemModel set
            ' marks the record modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Term1InvoiceLineID", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label falls back to the language string "Term1InvoiceLineID" with a spaced-out default.
   ''' </summary>
   Public ReadOnly Property Term1InvoiceLineID_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Term1InvoiceLineID", Result) Then
            Result = GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The checkbox state is derived from HasValue of Term1InvoiceLineID.
   ''' </summary>
   Public Property Term1InvoiceLineID_IsChecked As Boolean
      Get
         Return Term1InvoiceLineID.HasValue
      End Get
      Set(value As Boolean)

         ' This is the state before the change, reported to PropertyModified below.
         Dim OriginalValue As Boolean = (Term1InvoiceLineID.HasValue)

         If value Then
         Else
            ' Unchecking clears the link through the Term1InvoiceLineID setter, so its modified
            ' flags and notifications apply.
            Term1InvoiceLineID = Nothing
         End If

         ' These notifications and PropertyModified run for both checked and unchecked
         ' assignments.
         RaisePropertyChanged("Term1InvoiceLineID_IsChecked")
         RaisePropertyChanged("Term1InvoiceLineID_Visible")
         PropertyModified("Term1InvoiceLineID_IsChecked", OriginalValue, True)

      End Set
   End Property

   ''' <summary>
   ''' In List mode with no user override, the field shows only while a Term 1 invoice line is
   ''' linked. Design mode and other view modes show it.
   ''' </summary>
   Public ReadOnly Property Term1InvoiceLineID_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Not Term1InvoiceLineID.HasValue Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' A user-defined tooltip is used when non-empty, otherwise the "Term1InvoiceLineID_ToolTip"
   ''' language string.
   ''' </summary>
   Public ReadOnly Property Term1InvoiceLineID_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("Term1InvoiceLineID")
         If Result = "" Then
            Result = GetLanguageString("Term1InvoiceLineID_ToolTip", "Enter Term 1 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Term2InvoiceLineID follows the same pattern as Term1InvoiceLineID, reading ItemModel first,
   ''' then the lookup view model by column name.
   ''' </summary>
   <VSEditor("tblPurchase", "Term2InvoiceLineID")>
   Public Property Term2InvoiceLineID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         If ItemModel IsNot Nothing Then
            If ItemModel.Term2InvoiceLineID.HasValue Then
               Return ItemModel.Term2InvoiceLineID
            Else
               Return Nothing
            End If
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Guid?)("Term2InvoiceLineID")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As Guid? = ItemModel.Term2InvoiceLineID

            ' Notifications for the value, its visibility and the Term2 LK binding fire only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term2InvoiceLineID, value, "Term2InvoiceLineID") Then
               RaisePropertyChanged("Term2InvoiceLineID")
               RaisePropertyChanged("Term2InvoiceLineID_Visible")
               RaisePropertyChanged("Term2InvoiceLineID_Term2InvoiceLineIDLK")
            End If

            ' The modified flags are set unconditionally, and the parent collection is flagged
            ' only when this item is Attached.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Term2InvoiceLineID", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label is resolved by user code first, then the "Term2InvoiceLineID" language string.
   ''' </summary>
   Public ReadOnly Property Term2InvoiceLineID_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Term2InvoiceLineID", Result) Then
            Result = GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The checkbox mirrors HasValue of Term2InvoiceLineID.
   ''' </summary>
   Public Property Term2InvoiceLineID_IsChecked As Boolean
      Get
         Return Term2InvoiceLineID.HasValue
      End Get
      Set(value As Boolean)

         Dim OriginalValue As Boolean = (Term2InvoiceLineID.HasValue)

         If value Then
         Else
            ' Unchecking routes through the Term2InvoiceLineID setter, so clearing raises that
            ' setter's notifications and flags as well.
            Term2InvoiceLineID = Nothing
         End If

         ' The checkbox and visibility are refreshed and the old checked state is reported
         ' whatever value was assigned.
         RaisePropertyChanged("Term2InvoiceLineID_IsChecked")
         RaisePropertyChanged("Term2InvoiceLineID_Visible")
         PropertyModified("Term2InvoiceLineID_IsChecked", OriginalValue, True)

      End Set
   End Property

   ''' <summary>
   ''' In List mode with no user override, the field is hidden while no Term 2 invoice line is
   ''' linked.
   ''' </summary>
   Public ReadOnly Property Term2InvoiceLineID_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Not Term2InvoiceLineID.HasValue Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' A user-defined tooltip is used when non-empty, otherwise the "Term2InvoiceLineID_ToolTip"
   ''' language string.
   ''' </summary>
   Public ReadOnly Property Term2InvoiceLineID_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("Term2InvoiceLineID")
         If Result = "" Then
            Result = GetLanguageString("Term2InvoiceLineID_ToolTip", "Enter Term 2 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Term3InvoiceLineID has the same nullable-Guid read path as the other invoice-line fields.
   ''' </summary>
   <VSEditor("tblPurchase", "Term3InvoiceLineID")>
   Public Property Term3InvoiceLineID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         If ItemModel IsNot Nothing Then
            If ItemModel.Term3InvoiceLineID.HasValue Then
               Return ItemModel.Term3InvoiceLineID
            Else
               Return Nothing
            End If
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Guid?)("Term3InvoiceLineID")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As Guid? = ItemModel.Term3InvoiceLineID

            ' Visibility and the Term3 LK binding are refreshed only when the stored value
            ' actually changes.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term3InvoiceLineID, value, "Term3InvoiceLineID") Then
               RaisePropertyChanged("Term3InvoiceLineID")
               RaisePropertyChanged("Term3InvoiceLineID_Visible")
               RaisePropertyChanged("Term3InvoiceLineID_Term3InvoiceLineIDLK")
            End If

            ' Record, parent collection (when Attached) and view model are flagged even for an
            ' unchanged value, and PropertyModified receives the captured original.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Term3InvoiceLineID", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label falls back to the "Term3InvoiceLineID" language string.
   ''' </summary>
   Public ReadOnly Property Term3InvoiceLineID_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Term3InvoiceLineID", Result) Then
            Result = GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The checkbox mirrors HasValue of Term3InvoiceLineID.
   ''' </summary>
   Public Property Term3InvoiceLineID_IsChecked As Boolean
      Get
         Return Term3InvoiceLineID.HasValue
      End Get
      Set(value As Boolean)

         Dim OriginalValue As Boolean = (Term3InvoiceLineID.HasValue)

         If value Then
         Else
            ' Unchecking clears the value via the Term3InvoiceLineID setter.
            Term3InvoiceLineID = Nothing
         End If

         ' These run for both checked and unchecked assignments and report the previous checked
         ' state.
         RaisePropertyChanged("Term3InvoiceLineID_IsChecked")
         RaisePropertyChanged("Term3InvoiceLineID_Visible")
         PropertyModified("Term3InvoiceLineID_IsChecked", OriginalValue, True)

      End Set
   End Property

   ''' <summary>
   ''' In List mode with no user override, the field is hidden while no Term 3 invoice line is
   ''' linked. Hide and Show from user code take precedence.
   ''' </summary>
   Public ReadOnly Property Term3InvoiceLineID_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
               Select Case ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.List
                     If Not Term3InvoiceLineID.HasValue Then
                        Return False
                     Else
                        Return True
                     End If
                  Case TortenixCoreEnums.ViewModeEnum.Design
                     Return True
               End Select
            Case Else
               Return False
         End Select
         Return True
      End Get
   End Property

   ''' <summary>
   ''' A user-defined tooltip is used when non-empty, otherwise the "Term3InvoiceLineID_ToolTip"
   ''' language string.
   ''' </summary>
   Public ReadOnly Property Term3InvoiceLineID_ToolTip As String
      Get
         Dim Result As String = UserDefinedToolTip("Term3InvoiceLineID")
         If Result = "" Then
            Result = GetLanguageString("Term3InvoiceLineID_ToolTip", "Enter Term 3 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' Term4InvoiceLineID has the same nullable-Guid read path and design-mode value as the other
   ''' invoice-line fields.
   ''' </summary>
   <VSEditor("tblPurchase", "Term4InvoiceLineID")>
   Public Property Term4InvoiceLineID As Guid?
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         End If
         If ItemModel IsNot Nothing Then
            If ItemModel.Term4InvoiceLineID.HasValue Then
               Return ItemModel.Term4InvoiceLineID
            Else
               Return Nothing
            End If
         ElseIf LKPurchaseViewModel IsNot Nothing Then
            Return LKPurchaseViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
         Else
            Return Nothing
         End If
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then

            Dim OriginalValue As Guid? = ItemModel.Term4InvoiceLineID

            ' A change raises the value, its visibility and the Term4 LK binding so bound views
            ' re-read all three.
            If ChangePropertyValue(Of Guid?)(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") Then
               RaisePropertyChanged("Term4InvoiceLineID")
               RaisePropertyChanged("Term4InvoiceLineID_Visible")
               RaisePropertyChanged("Term4InvoiceLineID_Term4InvoiceLineIDLK")
            End If

            ' These flags are set even when ChangePropertyValue found nothing to change.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Term4InvoiceLineID", OriginalValue, True)

         End If
      End Set
   End Property

   ''' <summary>
   ''' The label is resolved by user code first, then the "Term4InvoiceLineID" language string.
   ''' </summary>
   Public ReadOnly Property Term4InvoiceLineID_Label As String
      Get
         Dim Result As String = ""
         If Not UserGetLabelDsc("Term4InvoiceLineID", Result) Then
            Result = GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
         End If
         Return Result
      End Get
   End Property

   ''' <summary>
   ''' The checkbox state is whether Term4InvoiceLineID has a value.
   ''' </summary>
   Public Property Term4InvoiceLineID_IsChecked As Boolean
      Get
         Return Term4InvoiceLineID.HasValue
      End Get
      Set(value As Boolean)

         Dim OriginalValue As Boolean = (Term4InvoiceLineID.HasValue)

         If value Then
         Else
            ' Unchecking clears the value via the Term4InvoiceLineID setter, which sets the
            ' modified flags.
            Term4InvoiceLineID = Nothing
         End If

         ' The checkbox and Term4InvoiceLineID_Visible are refreshed and the old checked state is
         ' passed to PropertyModified.
         RaisePropertyChanged("Term4InvoiceLineID_IsChecked")
         RaisePropertyChanged("Term4InvoiceLineID_Visible")
         PropertyModified("Term4InvoiceLineID_IsChecked", OriginalValue, True)

      End Set
   End Property


End Class
