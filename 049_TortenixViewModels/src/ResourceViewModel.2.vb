' Exposes the fields of a resource record as bindable properties of ResourceViewModel: notes,
' status, original value, supplier, order and invoice numbers, function, insurance value and
' reference, owner and variation. Each value property reads from a design-mode sample, then the
' loaded ItemModel, then a by-name lookup on LKResourceViewModel. Its setter writes into ItemModel
' through ChangePropertyValue, raises change notifications, and then reports the edit to
' PropertyModified. Most fields also have _Label, _Visible, _ToolTip and, where a display form
' differs from the stored one, _Formatted properties. Each of these asks a user hook on the base
' class first and falls back to a built-in default. Setters always write to ItemModel, so they
' expect an item model to be loaded.
Imports System.Data

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ResourceViewModel
   Inherits RecordCardBaseViewModel(Of ResourceModel)

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel Notes entity
   ''' </summary>

   <VSEditor("tblResource", "Notes", MaxLength:=255)>
   Public Property Notes As String
      Get
         ' The getter resolves in a fixed order: a sample value in design mode, then the loaded
         ' ItemModel, then LKResourceViewModel looked up by the column name "Notes", and finally
         ' Nothing. The first source present wins, even when its field is empty.
         If Bootstrapper.isDesignMode Then Return "(Notes Value)"

         If ItemModel IsNot Nothing Then Return ItemModel.Notes
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("Notes")

         Return Nothing
      End Get
      Set(value As String)
         ' A Nothing assignment is dropped entirely, with no change, no notification and no
         ' PropertyModified call. An empty string does pass this check and is written through.
         If value IsNot Nothing Then
            ' The previous text is captured before ChangePropertyValue receives ItemModel.Notes to
            ' update, because PropertyModified needs the value from before the edit.
            Dim oldValue As String = ItemModel.Notes
            ' PropertyChanged for Notes is raised only when ChangePropertyValue reports that the
            ' stored value actually changed.
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
               RaisePropertyChanged("Notes")

            End If
            ' PropertyModified runs for every non-Nothing assignment, even when
            ' ChangePropertyValue reported no change, and it always gets the pre-edit value.
            PropertyModified("Notes", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Notes_Label As String
      Get
         ' The label starts empty and the UserGetLabelDsc hook gets the first say. Only when the
         ' hook returns False is the text taken from EnsembleViewModel.GetTextString with key
         ' "Notes" and default "Notes".
         Dim result As String = ""
         If UserGetLabelDsc("Notes", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Notes", "Notes")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property Notes_Visible As Boolean
      Get
         ' The UserCodeCheckVisibility hook decides the field's visibility. Hidden and Visible are
         ' final, Auto defers to the view mode, and any other result falls through to the closing
         ' Return False.
         Select Case UserCodeCheckVisibility("Notes")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               ' Under Auto, only Retrieve mode can hide the field, and only when it has no
               ' content. Every other view mode shows it so it can be filled in.
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' VB string equality treats Nothing as equal to "", so a missing note and an
                  ' empty note both hide the field here.
                  If Notes = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property Notes_ToolTip As String
      Get
         ' A non-empty tooltip from UserDefinedToolTip wins. An empty or Nothing result, both
         ' equal to "" in VB, gives the default prompt "Enter Notes".
         Dim result As String = Me.UserDefinedToolTip("Notes")
         If result = "" Then result = "Enter Notes"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel ResourceStatus entity
   ''' </summary>

   Public ReadOnly Property ResourceStatus_Formatted As String
      Get
         Dim result As String = ""
         ' The UserGetFormattedValue hook may supply the display text. Otherwise the stored code
         ' is mapped to a fixed caption: for example, 3 gives "Pupil Hire" and 6 gives "Centre
         ' Loan".
         If UserGetFormattedValue("ResourceStatus", result) = False Then
            Select Case ResourceStatus
               Case 0
                  result = "Available"
               Case 1
                  result = "InRepair"
               Case 2
                  result = "Disposed"
               Case 3
                  result = "Pupil Hire"
               Case 4
                  result = "Pupil Hire Via School"
               Case 5
                  result = "School Hire/Loan"
               Case 6
                  result = "Centre Loan"
               Case 7
                  result = "Group Loan"
               Case 8
                  result = "Teacher Loan"
               ' Codes outside 0 to 8, and a status of Nothing, land here and display as an empty
               ' string. With Nothing, each Case comparison yields Nothing, which does not count
               ' as a match.
               Case Else
                  result = ""

            End Select


         End If

         Return result
      End Get
   End Property


   <VSEditor("tblResource", "ResourceStatus")>
   Public Property ResourceStatus As Integer?
      Get
         ' Design mode yields status 0, which ResourceStatus_Formatted shows as "Available".
         If Bootstrapper.isDesignMode Then Return 0
         If ItemModel IsNot Nothing Then Return ItemModel.ResourceStatus
         ' The lookup is typed Integer?, so a status missing from the lookup source can come back
         ' as Nothing rather than 0.
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of Integer?)("ResourceStatus")

         Return Nothing
      End Get
      Set(value As Integer?)
         If value IsNot Nothing Then
            Dim oldValue As Integer? = ItemModel.ResourceStatus
            ' value.Value is reached only after the Nothing check above, so there is always a
            ' value to unwrap, and ChangePropertyValue receives a plain Integer.
            If ChangePropertyValue(ItemModel.ResourceStatus, value.Value, "ResourceStatus") Then
               RaisePropertyChanged("ResourceStatus")
               ' ResourceStatus_Formatted is computed from ResourceStatus and has no setter, so a
               ' second notification is raised here to refresh any caption bound to it.
               RaisePropertyChanged("ResourceStatus_Formatted")

            End If
            PropertyModified("ResourceStatus", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ResourceStatus_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("ResourceStatus", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("ResourceStatus", "Resource Status")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property ResourceStatus_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ResourceStatus")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' For a status of Nothing, this comparison is Nothing, which If treats as False.
                  ' So an unset status stays visible in Retrieve mode, while status 0
                  ' ("Available") is hidden.
                  If ResourceStatus = 0 Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property ResourceStatus_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("ResourceStatus")
         If result = "" Then result = "Enter ResourceStatus"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel OriginalValue entity
   ''' </summary>

   Public ReadOnly Property OriginalValue_Formatted As String
      Get
         Dim result As String = ""
         If UserGetFormattedValue("OriginalValue", result) = False Then
            ' The c format follows the current culture's currency settings: 1234.5 under en-US
            ' renders as "$1,234.50", and a value of 0 still renders as a zero amount rather than
            ' an empty string.
            result = String.Format("{0:c}", OriginalValue)

         End If

         Return result
      End Get
   End Property


   <VSEditor("tblResource", "OriginalValue")>
   Public Property OriginalValue As Decimal
      Get
         ' Design mode yields 1, so the formatted text shows one unit of currency.
         If Bootstrapper.isDesignMode Then Return 1
         If ItemModel IsNot Nothing Then Return ItemModel.OriginalValue
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of Decimal)("OriginalValue")

         ' In a Decimal property, Return Nothing produces the default 0, so having no data source
         ' and a real zero look the same to callers.
         Return Nothing
      End Get
      Set(value As Decimal)
         ' A Decimal cannot be Nothing, so this setter has no Nothing guard. Every assignment,
         ' including 0, goes through ChangePropertyValue and PropertyModified.
         Dim oldValue As Decimal = ItemModel.OriginalValue
         If ChangePropertyValue(ItemModel.OriginalValue, value, "OriginalValue") Then
            RaisePropertyChanged("OriginalValue")
            ' The formatted currency text depends on this value, so its notification is raised
            ' alongside the raw one.
            RaisePropertyChanged("OriginalValue_Formatted")

         End If
         PropertyModified("OriginalValue", oldValue, True)
      End Set
   End Property

   Public ReadOnly Property OriginalValue_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("OriginalValue", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("OriginalValue", "Original Value")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property OriginalValue_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("OriginalValue")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' Under Auto in Retrieve mode, a zero value hides the field, whether it was
                  ' stored as 0 or came from the no-source default above.
                  If OriginalValue = 0 Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property OriginalValue_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("OriginalValue")
         If result = "" Then result = "Enter OriginalValue"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel Supplier entity
   ''' </summary>

   <VSEditor("tblResource", "Supplier", MaxLength:=100)>
   Public Property Supplier As String
      Get
         ' The VSEditor attribute caps Supplier at 100 characters. The getter and setter here do
         ' not check length themselves.
         If Bootstrapper.isDesignMode Then Return "(Supplier Value)"

         If ItemModel IsNot Nothing Then Return ItemModel.Supplier
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("Supplier")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.Supplier
            ' Only a real change notifies listeners. PropertyModified below still runs for any
            ' non-Nothing value.
            If ChangePropertyValue(ItemModel.Supplier, value, "Supplier") Then
               RaisePropertyChanged("Supplier")

            End If
            PropertyModified("Supplier", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Supplier_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("Supplier", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Supplier", "Supplier")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property Supplier_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Supplier")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' Supplier is hidden in Retrieve mode when it is Nothing or empty, and shown in
                  ' every other mode.
                  If Supplier = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property Supplier_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("Supplier")
         ' With no user tooltip, the prompt falls back to "Enter Supplier".
         If result = "" Then result = "Enter Supplier"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel OrderNo entity
   ''' </summary>

   <VSEditor("tblResource", "OrderNo", MaxLength:=100)>
   Public Property OrderNo As String
      Get
         If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"

         ' When no item model is loaded, the order number comes from the LKResourceViewModel
         ' lookup under the key "OrderNo".
         If ItemModel IsNot Nothing Then Return ItemModel.OrderNo
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("OrderNo")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.OrderNo
            ' OrderNo has no formatted form, so only its own notification is raised on change.
            If ChangePropertyValue(ItemModel.OrderNo, value, "OrderNo") Then
               RaisePropertyChanged("OrderNo")

            End If
            PropertyModified("OrderNo", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property OrderNo_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("OrderNo", result) = False Then
            ' The built-in default label inserts a space ("Order No"), which differs from the key
            ' passed to GetTextString.
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("OrderNo", "Order No")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property OrderNo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("OrderNo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' OrderNo follows the same Auto rule: hidden only in Retrieve mode and only when
                  ' there is no text.
                  If OrderNo = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property OrderNo_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("OrderNo")
         If result = "" Then result = "Enter OrderNo"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel SuppliersInvoiceNo entity
   ''' </summary>

   <VSEditor("tblResource", "SuppliersInvoiceNo", MaxLength:=20)>
   Public Property SuppliersInvoiceNo As String
      Get
         ' The VSEditor attribute limits this column to 20 characters, the shortest of the
         ' free-text fields here. The setter passes any length through to ChangePropertyValue.
         If Bootstrapper.isDesignMode Then Return "(SuppliersInvoiceNo Value)"

         If ItemModel IsNot Nothing Then Return ItemModel.SuppliersInvoiceNo
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("SuppliersInvoiceNo")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.SuppliersInvoiceNo
            If ChangePropertyValue(ItemModel.SuppliersInvoiceNo, value, "SuppliersInvoiceNo") Then
               RaisePropertyChanged("SuppliersInvoiceNo")

            End If
            ' The old invoice number captured before the update is what PropertyModified receives.
            PropertyModified("SuppliersInvoiceNo", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property SuppliersInvoiceNo_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("SuppliersInvoiceNo", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("SuppliersInvoiceNo", "Suppliers Invoice No")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property SuppliersInvoiceNo_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("SuppliersInvoiceNo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' A Nothing or empty invoice number hides the field in Retrieve mode.
                  If SuppliersInvoiceNo = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property SuppliersInvoiceNo_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("SuppliersInvoiceNo")
         If result = "" Then result = "Enter SuppliersInvoiceNo"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel ResourceFunction entity
   ''' </summary>

   Public ReadOnly Property ResourceFunction_Formatted As String
      Get
         Dim result As String = ""
         If UserGetFormattedValue("ResourceFunction", result) = False Then
            ' An unset function is handled before Select Case and shows as an empty caption.
            If ResourceFunction Is Nothing Then
               result = ""
            Else
               ' "H" maps to "For Hire" and "S" to "For Sale". Anything else, including an empty
               ' string, maps to "".
               Select Case ResourceFunction
                  Case "H"
                     result = "For Hire"
                  Case "S"
                     result = "For Sale"
                  Case Else
                     result = ""
               End Select

            End If

         End If

         Return result
      End Get
   End Property


   <VSEditor("tblResource", "ResourceFunction", MaxLength:=1)>
   Public Property ResourceFunction As String
      Get
         ' Design mode returns "H", so ResourceFunction_Formatted shows "For Hire".
         If Bootstrapper.isDesignMode Then Return "H"
         If ItemModel IsNot Nothing Then Return ItemModel.ResourceFunction
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("ResourceFunction")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.ResourceFunction
            If ChangePropertyValue(ItemModel.ResourceFunction, value, "ResourceFunction") Then
               RaisePropertyChanged("ResourceFunction")
               ' As with ResourceStatus, the derived caption is notified together with the
               ' one-character code it is built from.
               RaisePropertyChanged("ResourceFunction_Formatted")

            End If
            PropertyModified("ResourceFunction", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ResourceFunction_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("ResourceFunction", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("ResourceFunction", "Resource Function")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property ResourceFunction_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("ResourceFunction")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' Only a Nothing or empty code hides the field in Retrieve mode. A code such as
                  ' "X" keeps it visible even though its formatted caption is empty.
                  If ResourceFunction = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property ResourceFunction_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("ResourceFunction")
         If result = "" Then result = "Enter ResourceFunction"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel InsuranceValue entity
   ''' </summary>

   Public ReadOnly Property InsuranceValue_Formatted As String
      Get
         Dim result As String = ""
         If UserGetFormattedValue("InsuranceValue", result) = False Then
            ' This uses the same culture-dependent currency format as OriginalValue_Formatted; for
            ' example, 250 under en-US becomes "$250.00".
            result = String.Format("{0:c}", InsuranceValue)

         End If

         Return result
      End Get
   End Property


   <VSEditor("tblResource", "InsuranceValue")>
   Public Property InsuranceValue As Decimal
      Get
         If Bootstrapper.isDesignMode Then Return 1
         If ItemModel IsNot Nothing Then Return ItemModel.InsuranceValue
         ' The lookup is typed Decimal; with neither source, the Return Nothing below gives 0.
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of Decimal)("InsuranceValue")

         Return Nothing
      End Get
      Set(value As Decimal)
         ' Like OriginalValue, there is no Nothing guard, so every assignment is recorded through
         ' PropertyModified.
         Dim oldValue As Decimal = ItemModel.InsuranceValue
         If ChangePropertyValue(ItemModel.InsuranceValue, value, "InsuranceValue") Then
            RaisePropertyChanged("InsuranceValue")
            RaisePropertyChanged("InsuranceValue_Formatted")

         End If
         PropertyModified("InsuranceValue", oldValue, True)
      End Set
   End Property

   Public ReadOnly Property InsuranceValue_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("InsuranceValue", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("InsuranceValue", "Insurance Value")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property InsuranceValue_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("InsuranceValue")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' A zero insurance value hides the field in Retrieve mode under Auto.
                  If InsuranceValue = 0 Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property InsuranceValue_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("InsuranceValue")
         If result = "" Then result = "Enter InsuranceValue"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel InsuranceRef entity
   ''' </summary>

   <VSEditor("tblResource", "InsuranceRef", MaxLength:=30)>
   Public Property InsuranceRef As String
      Get
         ' Design mode returns a bracketed sample; otherwise the value comes from ItemModel or the
         ' "InsuranceRef" lookup. The attribute caps the column at 30 characters.
         If Bootstrapper.isDesignMode Then Return "(InsuranceRef Value)"

         If ItemModel IsNot Nothing Then Return ItemModel.InsuranceRef
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("InsuranceRef")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.InsuranceRef
            If ChangePropertyValue(ItemModel.InsuranceRef, value, "InsuranceRef") Then
               RaisePropertyChanged("InsuranceRef")

            End If
            ' This runs even when the reference did not change, and is skipped only for a Nothing
            ' assignment.
            PropertyModified("InsuranceRef", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property InsuranceRef_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("InsuranceRef", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("InsuranceRef", "Insurance Ref")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property InsuranceRef_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("InsuranceRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' A Nothing or empty reference hides the field in Retrieve mode.
                  If InsuranceRef = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property InsuranceRef_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("InsuranceRef")
         If result = "" Then result = "Enter InsuranceRef"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel Owner entity
   ''' </summary>

   <VSEditor("tblResource", "Owner", MaxLength:=30)>
   Public Property Owner As String
      Get
         ' Owner resolves through the same sources in the same order as the other text fields:
         ' design sample, ItemModel, then the "Owner" lookup.
         If Bootstrapper.isDesignMode Then Return "(Owner Value)"

         If ItemModel IsNot Nothing Then Return ItemModel.Owner
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("Owner")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.Owner
            If ChangePropertyValue(ItemModel.Owner, value, "Owner") Then
               RaisePropertyChanged("Owner")

            End If
            ' The pre-edit owner is passed to PropertyModified after any change notification.
            PropertyModified("Owner", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Owner_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("Owner", result) = False Then
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Owner", "Owner")

         End If

         Return result
      End Get
   End Property

   Public ReadOnly Property Owner_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility("Owner")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Auto
               If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Retrieve Then
                  ' A Nothing or empty owner hides the field in Retrieve mode under Auto.
                  If Owner = "" Then Return False
                  Return True
               End If
               Return True
         End Select
         Return False
      End Get
   End Property

   Public ReadOnly Property Owner_ToolTip As String
      Get
         Dim result As String = Me.UserDefinedToolTip("Owner")
         ' With no user tooltip, the prompt falls back to "Enter Owner".
         If result = "" Then result = "Enter Owner"
         Return result
      End Get
   End Property

#End Region

#Region "Data Entities"

   ''' <summary>
   ''' The ResourceViewModel Variation entity
   ''' </summary>

   <VSEditor("tblResource", "Variation", MaxLength:=30)>
   Public Property Variation As String
      Get
         ' Variation has only a value and a label here. No _Visible or _ToolTip members are
         ' defined for it in this file.
         If Bootstrapper.isDesignMode Then Return "(Variation Value)"

         If ItemModel IsNot Nothing Then Return ItemModel.Variation
         If LKResourceViewModel IsNot Nothing Then Return LKResourceViewModel.GetValue(Of String)("Variation")

         Return Nothing
      End Get
      Set(value As String)
         If value IsNot Nothing Then
            Dim oldValue As String = ItemModel.Variation
            ' Notification for Variation depends on ChangePropertyValue reporting a change, as in
            ' the other setters.
            If ChangePropertyValue(ItemModel.Variation, value, "Variation") Then
               RaisePropertyChanged("Variation")

            End If
            PropertyModified("Variation", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Variation_Label As String
      Get
         Dim result As String = ""
         If UserGetLabelDsc("Variation", result) = False Then
            ' Without a label from UserGetLabelDsc, the text comes from GetTextString with
            ' "Variation" as both key and default.
            result = Tortenix.ViewModels.EnsembleViewModel.GetTextString("Variation", "Variation")

         End If

         Return result
      End Get
   End Property

#End Region


End Class
