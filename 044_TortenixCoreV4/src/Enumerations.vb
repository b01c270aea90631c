' Shared enumerations for data manager and database instances, product instances, contact
' categories, record-card control states and text selection, plus a string structure laid out for
' passing to unmanaged code. The types hold no logic; callers compare, combine or marshal their
' values.
Imports System.Runtime.InteropServices

''' <summary>Enumeration for the Data Manager Instance </summary>
Public Enum DataMgrInstanceEnum
	None = 0
	LocalDirect = 1
	Staging = 2
	Production = 3
	LocalService = 4
End Enum
''' <summary>Instance of SQL database</summary>
Public Enum DatabaseInstanceEnum
	None = 0
	Local = 1
	Staging = 2
	Production = 3
End Enum
Public Enum ProductInstanceEnum
	''' <summary>
	''' Zendevio is 0, so an unassigned value of this type is Zendevio rather than a none state.
	''' </summary>
	Zendevio = 0
	Framework = 1
	Product = 2
End Enum

Public Enum ContactCategoryEnum
	''' <summary>
	''' Each value is a distinct power of two, so categories can be joined with Or and tested with
	''' And; for example Debtor Or Teacher is 34, and 34 And Teacher gives 32.
	''' </summary>
	User = 1
	Debtor = 2
	Creditor = 4
	School = 8
	Centre = 16
	Teacher = 32
	ParentGuardian = 64

	Account = 128
	Contact = 256

	Pupil = 512
	Employee = 1024
	Bank = 2048

	NTD = 4096
	NTC = 8192
End Enum

''' <summary>Object to Support Dynamic Tree Menus in the Record Card Tab Control</summary>
Public Enum EnableType
       ''' <summary>
       ''' Only three distinct values exist and every later name aliases one of them, so an equality
       ''' test treats ReadOnly and Locked as the same, and Enum.ToString on 2 may return any of its
       ''' aliases.
       ''' </summary>
       Hidden = 0
       Open = 1
       Locked = 2
       ' The names the forms' callers use, as aliases of the three states.
       [None] = Hidden
       [Default] = Hidden
       [NotSet] = Hidden
       [Unspecified] = Hidden
       [False] = Hidden
       [Blue] = Hidden
       [Security] = Hidden
       [String] = Hidden
       [Select] = Hidden
       [DoNotChange] = Hidden
       [AllowNone] = Hidden
       [Normal] = Hidden
       [Auto] = Hidden
       [DataSourceAllows] = Hidden
       [RecordCard] = Hidden
       [Search] = Hidden
       [SaveCancel] = Hidden
       [Partial] = Hidden
       [WhenDataExists] = Hidden
       [DependsOnMode] = Hidden
       [ControlEnable] = Hidden
       [Enabled] = Open
       [Enable] = Open
       [EnableAll] = Open
       [EnableON] = Open
       [EnableOnAdd] = Open
       [EnableOnEdit] = Open
       [Edit] = Open
       [Always] = Open
       [AlwaysEnabled] = Open
       [AlwaysUntilChanged] = Open
       [Write] = Open
       [Modify] = Open
       [Insert] = Open
       [Add] = Open
       [Update] = Open
       [True] = Open
       [Create] = Open
       [CanEdit] = Open
       [InWrite] = Open
       [InsertOnly] = Open
       [UpdateOnly] = Open
       [AllowAll] = Open
       [AllowInsertOnly] = Open
       [AllowUpdateOnly] = Open
       [Enab_Edit] = Open
       [Enab_Add] = Open
       [OnNewRecord] = Open
       [P_Always_Unlock] = Open
       [Must_Enter] = Open
       [Mandatory] = Open
       [Lock] = Locked
       [Padlock] = Locked
       [Padlocked] = Locked
       [Disabled] = Locked
       [Disable] = Locked
       [EnableOFF] = Locked
       [ReadOnly] = Locked
       [View] = Locked
       [ViewOnly] = Locked
       [Never] = Locked
       [AlwaysDisabled] = Locked
       [Protected] = Locked
       [Prohibited] = Locked
       [Privileged] = Locked
       [P_Always_Lock] = Locked
       [ReadThenDisabled] = Locked
       [EnabledRestricted] = Locked
       [AllowRead] = Locked
       [AllowOFF] = Locked
End Enum

' <summary>Logical enumeration for Text Selection, useful when altering ActiveX (Browser) Control</summary>
Public Enum SelectionType
	''' <summary>
	''' No explicit values, so Text is 0, Control 1 and None 2; an unassigned value therefore reads
	''' as Text, not None.
	''' </summary>
	Text
	Control
	None
End Enum

''' <summary>
''' VB structures default to sequential layout, so the three fields must keep this order; each
''' string is marshalled as a pointer to a null-terminated UTF-16 string.
''' </summary>
Public Structure DOCINFO
	<MarshalAs(UnmanagedType.LPWStr)> Public printerDocumentName As String
	<MarshalAs(UnmanagedType.LPWStr)> Public pOutputFile As String
	<MarshalAs(UnmanagedType.LPWStr)> Public printerDocumentDataType As String
End Structure
