' Exposes each column of a prospectus item record as a bindable property, with companion _Label,
' _Visible and _ToolTip properties, and an _IsChecked toggle for the two optional Guid links.
' Every value getter reads its sources in a fixed order: a fixed value in design mode, then the
' wrapped ItemModel, then a named lookup on LKProspectusItemViewModel, then the type's default.
' Setters write only through ItemModel, so an instance fed solely by the lookup ignores
' assignments. After each write, the item, the view model and, when attached, its parent
' collection are flagged modified, and PropertyModified receives the prior value.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
   Inherits ListModifyItemBaseViewModel

   ''' <summary>
   ''' UserCodeCheckVisibility decides first: Hide and Show are final, and any result not listed
   ''' hides the field. Only NotSpecified falls through to the default rule. In View mode that rule
   ''' hides a zero unit, so MaximumFrequencyUnit = 0 gives False while 2 gives True. In every other
   ''' mode the field stays visible so it can be entered.
   ''' </summary>
   Public ReadOnly Property MaximumFrequencyUnit_Visible As Boolean
      Get
         Dim visible As Boolean
         Select Case UserCodeCheckVisibility(NameOf(MaximumFrequencyUnit))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  If MaximumFrequencyUnit = 0 Then
                     visible = False
                  Else
                     visible = True
                  End If
               Else
                  visible = True
               End If
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property MaximumFrequencyUnit_ToolTip As String
      Get
         ' A user-defined tooltip wins. Otherwise the language table is queried under the key
         ' "MaximumFrequencyUnit_ToolTip", with the English text as fallback. VB's = treats
         ' Nothing as equal to "", so a Nothing result from UserDefinedToolTip also falls through
         ' to the language lookup.
         Dim toolTip As String = UserDefinedToolTip(NameOf(MaximumFrequencyUnit))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(MaximumFrequencyUnit) & "_ToolTip", "Enter Maximum Frequency Unit")
         Return toolTip
      End Get
   End Property

#Region "Base Property for MinimumFrequencyUnit"
   ''' <summary>
   ''' The attribute ties this property to the MinimumFrequencyUnit column of tblProspectusItem;
   ''' unlike the string columns, it carries no MaxLength.
   ''' </summary>
   <VSEditor("tblProspectusItem", "MinimumFrequencyUnit")>
   Public Property MinimumFrequencyUnit As Integer
      Get
         Dim result As Integer
         ' Design mode is tested before any source, so a designer surface gets the value 1 even
         ' though neither ItemModel nor the lookup exists there.
         If Bootstrapper.IsDesignMode Then
            result = 1
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.MinimumFrequencyUnit
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            ' Lookup-backed instances read the value by property name through the generic
            ' GetValue. The type argument is Integer, matching the property.
            result = LKProspectusItemViewModel.GetValue(Of Integer)(NameOf(MinimumFrequencyUnit))
         Else
            ' With no source at all the unit reads as 0, which MinimumFrequencyUnit_Visible treats
            ' as empty in View mode.
            result = 0
         End If
         Return result
      End Get
      Set(value As Integer)
         ' Without ItemModel the assignment is dropped silently, even when the lookup is supplying
         ' what the getter returns.
         If ItemModel IsNot Nothing Then
            ' The prior value is captured before ChangePropertyValue runs, so PropertyModified can
            ' report what was replaced.
            Dim oldValue As Integer = ItemModel.MinimumFrequencyUnit
            ' PropertyChanged is raised only when ChangePropertyValue returns True. The flags
            ' below are set whether or not it did, so assigning the current value again still
            ' marks the item, the view model and the collection as modified.
            If ChangePropertyValue(Of Integer)(
                                   ItemModel.MinimumFrequencyUnit,
                                   value,
                                   NameOf(MinimumFrequencyUnit)
                                   ) Then RaisePropertyChanged(NameOf(MinimumFrequencyUnit))
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only while Attached, so a detached item can be edited
            ' without a collection present.
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Runs after the model, item and collection flags are set, so whatever it triggers
            ' observes them already raised.
            PropertyModified(NameOf(MinimumFrequencyUnit), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property MinimumFrequencyUnit_Label As String
      Get
         Dim label As String = ""
         ' UserGetLabelDsc gets the first say on the caption through label. When it returns False,
         ' the language table supplies the caption, keyed by the bare property name, with the
         ' English words as fallback.
         If Not UserGetLabelDsc(NameOf(MinimumFrequencyUnit), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(MinimumFrequencyUnit), "Minimum Frequency Unit")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property MinimumFrequencyUnit_Visible As Boolean
      Get
         Dim visible As Boolean
         Select Case UserCodeCheckVisibility(NameOf(MinimumFrequencyUnit))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' The getter is re-read here, so the design-mode value 1 keeps the field
                  ' visible. In View mode at runtime, 0 hides the row and any other value such as
                  ' 5 shows it.
                  If MinimumFrequencyUnit = 0 Then
                     visible = False
                  Else
                     visible = True
                  End If
               Else
                  visible = True
               End If
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property MinimumFrequencyUnit_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(MinimumFrequencyUnit))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(MinimumFrequencyUnit) & "_ToolTip", "Enter Minimum Frequency Unit")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for MoreInfoURL"
   ''' <summary>
   ''' MaxLength:=250 is recorded only on the attribute; the setter below neither trims nor checks
   ''' the length.
   ''' </summary>
   <VSEditor("tblProspectusItem", "MoreInfoURL", MaxLength:=250)>
   Public Property MoreInfoURL As String
      Get
         Dim result As String
         ' In design mode a literal sample text is returned, so layouts render with content.
         If Bootstrapper.IsDesignMode Then
            result = "(MoreInfoURL Value)"
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.MoreInfoURL
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of String)(NameOf(MoreInfoURL))
         Else
            ' With both sources absent the URL is Nothing, which the View-mode rule below treats
            ' the same as "".
            result = Nothing
         End If
         Return result
      End Get
      Set(value As String)
         ' Assigning Nothing is ignored entirely, and no modified flag is set. The URL can be
         ' cleared by assigning "" but not by assigning Nothing.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.MoreInfoURL
            If ChangePropertyValue(Of String)(
                                  ItemModel.MoreInfoURL,
                                  value,
                                  NameOf(MoreInfoURL)
                                  ) Then RaisePropertyChanged(NameOf(MoreInfoURL))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(MoreInfoURL), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property MoreInfoURL_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(MoreInfoURL), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(MoreInfoURL), "More Info URL")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property MoreInfoURL_Visible As Boolean
      Get
         Dim visible As Boolean
         Select Case UserCodeCheckVisibility(NameOf(MoreInfoURL))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' Both "" and Nothing count as empty under VB string equality, so either one
                  ' hides the URL in View mode.
                  If MoreInfoURL = "" Then
                     visible = False
                  Else
                     visible = True
                  End If
               Else
                  visible = True
               End If
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property MoreInfoURL_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(MoreInfoURL))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(MoreInfoURL) & "_ToolTip", "Enter More Info URL")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for Prospectus"
   <VSEditor("tblProspectusItem", "Prospectus")>
   Public Property Prospectus As Guid?
      Get
         Dim result As Guid?
         If Bootstrapper.IsDesignMode Then
            ' In design mode the nullable is given a parsed Guid, so HasValue is True and
            ' Prospectus_IsChecked reads as checked.
            result = Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            ' Both branches yield the same nullable: the stored Guid, or Nothing when the link is
            ' unset.
            If ItemModel.Prospectus.HasValue Then
               result = ItemModel.Prospectus
            Else
               result = Nothing
            End If
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            ' The lookup is asked for a Guid?, so an unset link there also comes back without a
            ' value.
            result = LKProspectusItemViewModel.GetValue(Of Guid?)(NameOf(Prospectus))
         Else
            result = Nothing
         End If
         Return result
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid? = ItemModel.Prospectus
            ' Three bound values depend on Prospectus. A real change refreshes the value,
            ' Prospectus_Visible (which checks HasValue in View mode) and the lookup selection.
            ' The selection is named by the string "Prospectus_ProspectusLK", so a rename would
            ' not be caught by the compiler.
            If ChangePropertyValue(Of Guid?)(
                                  ItemModel.Prospectus,
                                  value,
                                  NameOf(Prospectus)
                                  ) Then
               RaisePropertyChanged(NameOf(Prospectus))
               RaisePropertyChanged(NameOf(Prospectus_Visible))
               RaisePropertyChanged("Prospectus_ProspectusLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(Prospectus), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Prospectus_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(Prospectus), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(Prospectus), "Prospectus")
         End If
         Return label
      End Get
   End Property

   ''' <summary>
   ''' Presents the optional Prospectus link as a checkbox that is checked exactly when Prospectus
   ''' holds a Guid.
   ''' </summary>
   Public Property Prospectus_IsChecked As Boolean
      Get
         Return Prospectus.HasValue
      End Get
      Set(value As Boolean)
         ' The state is read before any branch runs, so PropertyModified reports the checkbox as
         ' it was.
         Dim oldValue As Boolean = Prospectus.HasValue
         ' Unchecking clears the link through the Prospectus setter, which does its own
         ' notifications and modified flagging.
         If Not value Then
            Prospectus = Nothing
         ElseIf AvailableProspectusLK.Count = 0 Then
            BaseViewModel.DisplayMessage("Select " & Prospectus_Label, "No 'Prospectuss' found. Please close this form and define at least one 'Prospectus' in order to select this option")
         Else
            ' Otherwise the first available entry is chosen through the lookup selection property.
            ' Checking again while a link is already set replaces that link with the first entry.
            Prospectus_ProspectusLK = AvailableProspectusLK(0)
            RaisePropertyChanged("Prospectus_ProspectusLK")
         End If
         ' Raised on every path, including the message path, so the UI re-reads the real state
         ' rather than keeping the click.
         RaisePropertyChanged(NameOf(Prospectus_IsChecked))
         RaisePropertyChanged(NameOf(Prospectus_Visible))
         ' On the message path the old and new states are equal, yet PropertyModified is still
         ' called.
         PropertyModified(NameOf(Prospectus_IsChecked), oldValue, True)
      End Set
   End Property

   Public ReadOnly Property Prospectus_Visible As Boolean
      Get
         Dim visible As Boolean
         Select Case UserCodeCheckVisibility(NameOf(Prospectus))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' In View mode an unset link hides the field; once a Guid is chosen, the field
                  ' shows.
                  If Not Prospectus.HasValue Then
                     visible = False
                  Else
                     visible = True
                  End If
               Else
                  visible = True
               End If
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property Prospectus_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(Prospectus))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(Prospectus) & "_ToolTip", "Enter Prospectus")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for ProspectusItem"
   ''' <summary>
   ''' The attribute maps this property to the ProspectusItem column, and both the getter and the
   ''' setter work on ItemModel.ProspectusItem.
   ''' </summary>
   <VSEditor("tblProspectusItem", "ProspectusItem")>
   Public Property ProspectusItem As Guid
      Get
         Dim result As Guid
         If Bootstrapper.IsDesignMode Then
            result = Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.ProspectusItem
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            ' Unlike every other column, this one asks the lookup for the key "ID" rather than for
            ' the property's own name.
            result = LKProspectusItemViewModel.GetValue(Of Guid)("ID")
         Else
            ' Assigning Nothing to a non-nullable Guid yields the type's default value, not a
            ' null.
            result = Nothing
         End If
         Return result
      End Get
      Set(value As Guid)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid = ItemModel.ProspectusItem
            If ChangePropertyValue(Of Guid)(
                                  ItemModel.ProspectusItem,
                                  value,
                                  NameOf(ProspectusItem)
                                  ) Then RaisePropertyChanged(NameOf(ProspectusItem))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ProspectusItem), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ProspectusItem_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(ProspectusItem), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(ProspectusItem), "Prospectus Item")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property ProspectusItem_Visible As Boolean
      Get
         Dim visible As Boolean
         ' There is no View-mode emptiness test here, so with NotSpecified this field is shown in
         ' every mode.
         Select Case UserCodeCheckVisibility(NameOf(ProspectusItem))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               visible = True
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property ProspectusItem_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(ProspectusItem))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(ProspectusItem) & "_ToolTip", "Enter Prospectus Item")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for PurchaseNotes"
   ''' <summary>
   ''' MaxLength:=4000 is carried only by the attribute; long notes pass through the setter
   ''' unchanged.
   ''' </summary>
   <VSEditor("tblProspectusItem", "PurchaseNotes", MaxLength:=4000)>
   Public Property PurchaseNotes As String
      Get
         Dim result As String
         If Bootstrapper.IsDesignMode Then
            result = "(PurchaseNotes Value)"
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.PurchaseNotes
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of String)(NameOf(PurchaseNotes))
         Else
            result = Nothing
         End If
         Return result
      End Get
      Set(value As String)
         ' As with MoreInfoURL, the notes can be blanked with "". A Nothing assignment leaves both
         ' the notes and every modified flag untouched.
         If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.PurchaseNotes
            If ChangePropertyValue(Of String)(
                                  ItemModel.PurchaseNotes,
                                  value,
                                  NameOf(PurchaseNotes)
                                  ) Then RaisePropertyChanged(NameOf(PurchaseNotes))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(PurchaseNotes), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PurchaseNotes_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(PurchaseNotes), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(PurchaseNotes), "Purchase Notes")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property PurchaseNotes_Visible As Boolean
      Get
         Dim visible As Boolean
         Select Case UserCodeCheckVisibility(NameOf(PurchaseNotes))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' In View mode, notes that are empty or Nothing hide the field, and any text
                  ' shows it.
                  If PurchaseNotes = "" Then
                     visible = False
                  Else
                     visible = True
                  End If
               Else
                  visible = True
               End If
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property PurchaseNotes_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(PurchaseNotes))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(PurchaseNotes) & "_ToolTip", "Enter Purchase Notes")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for RequestCurrentLevel"
   <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
   Public Property RequestCurrentLevel As Boolean
      Get
         Dim result As Boolean
         ' The Boolean columns read as False in design mode and whenever neither ItemModel nor the
         ' lookup is present.
         If Bootstrapper.IsDesignMode Then
            result = False
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.RequestCurrentLevel
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of Boolean)(NameOf(RequestCurrentLevel))
         Else
            result = False
         End If
         Return result
      End Get
      Set(value As Boolean)
         ' Only the RequestCurrentLevel notification is raised; no other property in this part
         ' reads this flag.
         If ItemModel IsNot Nothing Then
            Dim oldValue As Boolean = ItemModel.RequestCurrentLevel
            If ChangePropertyValue(Of Boolean)(
                                  ItemModel.RequestCurrentLevel,
                                  value,
                                  NameOf(RequestCurrentLevel)
                                  ) Then RaisePropertyChanged(NameOf(RequestCurrentLevel))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(RequestCurrentLevel), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property RequestCurrentLevel_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(RequestCurrentLevel), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(RequestCurrentLevel), "Request Current Level")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property RequestCurrentLevel_Visible As Boolean
      Get
         Dim visible As Boolean
         ' There is no emptiness test, so with NotSpecified a False flag is still shown in View
         ' mode.
         Select Case UserCodeCheckVisibility(NameOf(RequestCurrentLevel))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               visible = True
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property RequestCurrentLevel_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(RequestCurrentLevel))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(RequestCurrentLevel) & "_ToolTip", "Enter Request Current Level")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for RequiresQuantity"
   <VSEditor("tblProspectusItem", "RequiresQuantity")>
   Public Property RequiresQuantity As Boolean
      Get
         Dim result As Boolean
         If Bootstrapper.IsDesignMode Then
            result = False
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.RequiresQuantity
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of Boolean)(NameOf(RequiresQuantity))
         Else
            result = False
         End If
         Return result
      End Get
      Set(value As Boolean)
         ' Same write path as the other Boolean flags: the bookkeeping runs even when the value is
         ' unchanged.
         If ItemModel IsNot Nothing Then
            Dim oldValue As Boolean = ItemModel.RequiresQuantity
            If ChangePropertyValue(Of Boolean)(
                                  ItemModel.RequiresQuantity,
                                  value,
                                  NameOf(RequiresQuantity)
                                  ) Then RaisePropertyChanged(NameOf(RequiresQuantity))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(RequiresQuantity), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property RequiresQuantity_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(RequiresQuantity), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(RequiresQuantity), "Requires Quantity")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property RequiresQuantity_Visible As Boolean
      Get
         Dim visible As Boolean
         ' Like RequestCurrentLevel_Visible, this shows the flag in every mode unless user code
         ' returns Hide or another value not listed.
         Select Case UserCodeCheckVisibility(NameOf(RequiresQuantity))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               visible = True
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property RequiresQuantity_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(RequiresQuantity))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(RequiresQuantity) & "_ToolTip", "Enter Requires Quantity")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for ResourceGroup"
   <VSEditor("tblProspectusItem", "ResourceGroup")>
   Public Property ResourceGroup As Guid?
      Get
         Dim result As Guid?
         If Bootstrapper.IsDesignMode Then
            result = Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            ' As with Prospectus, the stored nullable is passed through, and it is Nothing when no
            ' group is linked.
            If ItemModel.ResourceGroup.HasValue Then
               result = ItemModel.ResourceGroup
            Else
               result = Nothing
            End If
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of Guid?)(NameOf(ResourceGroup))
         Else
            result = Nothing
         End If
         Return result
      End Get
      Set(value As Guid?)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid? = ItemModel.ResourceGroup
            ' A real change refreshes the value, ResourceGroup_Visible and the selection property
            ' named by the string "ResourceGroup_ResourceGroupLK".
            If ChangePropertyValue(Of Guid?)(
                                  ItemModel.ResourceGroup,
                                  value,
                                  NameOf(ResourceGroup)
                                  ) Then
               RaisePropertyChanged(NameOf(ResourceGroup))
               RaisePropertyChanged(NameOf(ResourceGroup_Visible))
               RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ResourceGroup), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ResourceGroup_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(ResourceGroup), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(ResourceGroup), "Resource Group")
         End If
         Return label
      End Get
   End Property

   ''' <summary>
   ''' Checkbox over the optional ResourceGroup link: it reads True exactly when ResourceGroup has a
   ''' value.
   ''' </summary>
   Public Property ResourceGroup_IsChecked As Boolean
      Get
         Return ResourceGroup.HasValue
      End Get
      Set(value As Boolean)
         Dim oldValue As Boolean = ResourceGroup.HasValue
         ' Unchecking assigns Nothing through the ResourceGroup setter, which clears the link and
         ' flags the item.
         If Not value Then
            ResourceGroup = Nothing
         ElseIf AvailableResourceGroupLK.Count = 0 Then
            BaseViewModel.DisplayMessage("Select " & ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
         Else
            ' Picks the first available group, even if another group was linked before.
            ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
            RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
         End If
         RaisePropertyChanged(NameOf(ResourceGroup_IsChecked))
         RaisePropertyChanged(NameOf(ResourceGroup_Visible))
         PropertyModified(NameOf(ResourceGroup_IsChecked), oldValue, True)
      End Set
   End Property

   Public ReadOnly Property ResourceGroup_Visible As Boolean
      Get
         Dim visible As Boolean
         Select Case UserCodeCheckVisibility(NameOf(ResourceGroup))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                  ' In View mode an unlinked group hides the field; in other modes it shows so a
                  ' group can be picked.
                  If Not ResourceGroup.HasValue Then
                     visible = False
                  Else
                     visible = True
                  End If
               Else
                  visible = True
               End If
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property ResourceGroup_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(ResourceGroup))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(ResourceGroup) & "_ToolTip", "Enter Resource Group")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for ServiceType"
   ''' <summary>
   ''' ServiceType is a non-nullable Guid, so it has no _IsChecked toggle and never lacks a value.
   ''' </summary>
   <VSEditor("tblProspectusItem", "ServiceType")>
   Public Property ServiceType As Guid
      Get
         Dim result As Guid
         If Bootstrapper.IsDesignMode Then
            result = Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.ServiceType
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of Guid)(NameOf(ServiceType))
         Else
            ' Without a source the getter yields the default Guid rather than a null.
            result = Nothing
         End If
         Return result
      End Get
      Set(value As Guid)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid = ItemModel.ServiceType
            ' A real change refreshes ServiceType and "ServiceType_ServiceTypeLK".
            ' ServiceType_Visible is not raised because its result does not depend on the value.
            If ChangePropertyValue(Of Guid)(
                                  ItemModel.ServiceType,
                                  value,
                                  NameOf(ServiceType)
                                  ) Then
               RaisePropertyChanged(NameOf(ServiceType))
               RaisePropertyChanged("ServiceType_ServiceTypeLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(ServiceType), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ServiceType_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(ServiceType), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property ServiceType_Visible As Boolean
      Get
         Dim visible As Boolean
         ' With NotSpecified the service type is shown in every mode, since it has no unset state
         ' to hide.
         Select Case UserCodeCheckVisibility(NameOf(ServiceType))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               visible = True
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property ServiceType_ToolTip As String
      Get
         Dim toolTip As String = UserDefinedToolTip(NameOf(ServiceType))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(ServiceType) & "_ToolTip", "Enter Service Type")
         Return toolTip
      End Get
   End Property
#End Region

#Region "Base Property for TeacherApprovalRequired"
   <VSEditor("tblProspectusItem", "TeacherApprovalRequired")>
   Public Property TeacherApprovalRequired As Boolean
      Get
         Dim result As Boolean
         If Bootstrapper.IsDesignMode Then
            result = False
         ElseIf ItemModel IsNot Nothing Then
            result = ItemModel.TeacherApprovalRequired
         ElseIf LKProspectusItemViewModel IsNot Nothing Then
            result = LKProspectusItemViewModel.GetValue(Of Boolean)(NameOf(TeacherApprovalRequired))
         Else
            result = False
         End If
         Return result
      End Get
      Set(value As Boolean)
         ' Without ItemModel the flag cannot be changed; otherwise it follows the same
         ' notify-then-flag order as the other columns.
         If ItemModel IsNot Nothing Then
            Dim oldValue As Boolean = ItemModel.TeacherApprovalRequired
            If ChangePropertyValue(Of Boolean)(
                                  ItemModel.TeacherApprovalRequired,
                                  value,
                                  NameOf(TeacherApprovalRequired)
                                  ) Then RaisePropertyChanged(NameOf(TeacherApprovalRequired))
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(NameOf(TeacherApprovalRequired), oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property TeacherApprovalRequired_Label As String
      Get
         Dim label As String = ""
         If Not UserGetLabelDsc(NameOf(TeacherApprovalRequired), label) Then
            label = XperiosLanguage.GetLanguageString(NameOf(TeacherApprovalRequired), "Teacher Approval Required")
         End If
         Return label
      End Get
   End Property

   Public ReadOnly Property TeacherApprovalRequired_Visible As Boolean
      Get
         Dim visible As Boolean
         ' An unlisted enum result hides the flag, the same fallback every _Visible property here
         ' uses.
         Select Case UserCodeCheckVisibility(NameOf(TeacherApprovalRequired))
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               visible = False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               visible = True
            Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
               visible = True
            Case Else
               visible = False
         End Select
         Return visible
      End Get
   End Property

   Public ReadOnly Property TeacherApprovalRequired_ToolTip As String
      Get
         ' A user tooltip wins; otherwise the key "TeacherApprovalRequired_ToolTip" is looked up,
         ' with the English default text as fallback.
         Dim toolTip As String = UserDefinedToolTip(NameOf(TeacherApprovalRequired))
         If toolTip = "" Then toolTip = XperiosLanguage.GetLanguageString(NameOf(TeacherApprovalRequired) & "_ToolTip", "Enter Teacher Approval Required")
         Return toolTip
      End Get
   End Property
#End Region
End Class
