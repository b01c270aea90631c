' Wraps one diary notification row as a bindable list item: business configuration fields, contact
' name and email, and diary entry fields are read and written through the typed ItemModel. Each
' field has a value property plus Label, Visible and ToolTip companions. These companions first
' ask the user-defined hooks inherited from the base class, then fall back to built-in text or
' rules. Each setter writes through ChangePropertyValue and raises change notification. It then
' marks the model, the parent collection when attached, and this item as modified, and finally
' reports the prior value to PropertyModified. The constructor wires the item to its collection
' before initialising it, and in design mode every getter returns a placeholder instead of
' touching the model.
Imports Tortenix.Xperios.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels

    ''' <summary>
    ''' List item view model whose storage (ParentListCollection, ItemModelBase, Attached, Modified,
    ''' ViewMode) is inherited from ListItemBaseViewModel; the members here only add typed access
    ''' and per-field behaviour on top of it.
    ''' </summary>
    Public Class Diary_SendRegisterNotificationsViewModel
        Inherits ListItemBaseViewModel
        ''' <summary>
        ''' Typed access to the inherited ParentListCollection. The constructor leaves it unset in
        ''' design mode, which is why ParentUpdateableViewModel and ParentContainerViewModel below
        ''' read it with the ?. operator.
        ''' </summary>
        Public ReadOnly Property ParentCollection As Diary_SendRegisterNotificationsViewModelCollection
            Get
                Return Me.ParentListCollection
            End Get
        End Property

        ''' <summary>
        ''' Typed access to the inherited ItemModelBase. Every field getter and setter below goes
        ''' through it; while it is Nothing, getters return the type's default value and setters do
        ''' nothing at all.
        ''' </summary>
        Public Property ItemModel As Models.Diary_SendRegisterNotificationsModel
            Get
                Return Me.ItemModelBase
            End Get
            Set(value As Models.Diary_SendRegisterNotificationsModel)
                Me.ItemModelBase = value
            End Set
        End Property

#Region "Propertys"

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblConfiguration.BusinessName
        ' Name on top of diary
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblConfiguration",
                  "BusinessName",
                  MaxLength:=128)>
        Public Property BusinessName As String
            Get
                ' Design mode is tested first so a designer sees placeholder text without any
                ' model; outside design mode a missing model yields Nothing rather than an
                ' exception.
                If Bootstrapper.IsDesignMode Then
                    Return "(BusinessName Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.BusinessName
                End If
            End Get

            Set(value As String)
                ' A Nothing value is ignored entirely, so clearing the field requires assigning an
                ' empty string; the same guard skips the write while no model is attached to the
                ' view model.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    ' The prior value is captured before ChangePropertyValue writes, so
                    ' PropertyModified below receives what was there, e.g. "Old Ltd" when the name
                    ' is changed to "New Ltd".
                    Dim _OldValue As String = ItemModel.BusinessName
                    ' Only the PropertyChanged event depends on ChangePropertyValue reporting a
                    ' change; the modified marking and the PropertyModified call that follow run
                    ' on every non-Nothing assignment, even when the new value equals the old one.
                    If ChangePropertyValue(ItemModel.BusinessName, value) Then RaisePropertyChanged("BusinessName")
                    ItemModel.MarkAsModified()
                    ' Attached is decided in the constructor. A detached item still holds its
                    ' ParentListCollection but was never added to VmList, so it leaves the
                    ' collection's Modified flag untouched.
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("BusinessName", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property BusinessName_Label As String
            Get
                Dim UserDefinedValue As String = ""
                ' UserGetLabelDsc fills UserDefinedValue and returns True when a user-defined
                ' label exists; otherwise the language table is asked for the field key, with the
                ' English text passed as its fallback.
                If Not UserGetLabelDsc("BusinessName", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("BusinessName", "Business Name")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property BusinessName_Visible As Boolean
            Get
                ' Resolution order: the user hook wins with AlwaysHide or AlwaysShow; only
                ' UseDefaultVisibility falls through to the view-mode rule, and any other enum
                ' value hides the field.
                Select Case UserCodeCheckVisibility("BusinessName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' VB string equality treats Nothing as equal to "", so in list
                                ' mode the field hides both for an empty name and when ItemModel
                                ' is Nothing. In design mode the placeholder text is non-empty, so
                                ' the field shows.
                                If BusinessName = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property BusinessName_ToolTip As String
            Get
                Dim UserDefinedValue As String = UserDefinedToolTip("BusinessName")
                ' A Nothing or empty result from UserDefinedToolTip both trigger the fallback. The
                ' fallback text uses the raw field name, not the localised label from
                ' BusinessName_Label.
                If UserDefinedValue = "" Then UserDefinedValue = "Enter BusinessName"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblConfiguration.BusinessTelNo
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("",
                  "BusinessTelNo",
                  MaxLength:=30)>
        Public Property BusinessTelNo As String
            Get
                ' Same three-way read as BusinessName: placeholder in design mode, Nothing without
                ' a model, otherwise the model's stored value.
                If Bootstrapper.IsDesignMode Then
                    Return "(BusinessTelNo Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.BusinessTelNo
                End If
            End Get

            Set(value As String)
                ' RaisePropertyChanged is called before MarkAsModified and the Modified flags are
                ' set. Anything it triggers synchronously therefore sees the new value but not yet
                ' the modified marks; the same order holds in every setter of this class.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.BusinessTelNo
                    If ChangePropertyValue(ItemModel.BusinessTelNo, value) Then RaisePropertyChanged("BusinessTelNo")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("BusinessTelNo", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property BusinessTelNo_Label As String
            Get
                Dim UserDefinedValue As String = ""
                ' Label lookup follows the same user-hook-then-language-table order as
                ' BusinessName_Label, with "Business Tel No" as the built-in fallback.
                If Not UserGetLabelDsc("BusinessTelNo", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property BusinessTelNo_Visible As Boolean
            Get
                ' With UseDefaultVisibility in list mode, an empty or missing telephone number
                ' hides the field; every other view mode shows it.
                Select Case UserCodeCheckVisibility("BusinessTelNo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                If BusinessTelNo = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property BusinessTelNo_ToolTip As String
            Get
                ' Falls back to "Enter BusinessTelNo" whenever no user tooltip text is returned.
                Dim UserDefinedValue As String = UserDefinedToolTip("BusinessTelNo")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter BusinessTelNo"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblDiary.ContactID
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblDiary",
                  "ContactID")>
        Public Property ContactID As Guid
            Get
                ' Design mode returns a fixed parsed Guid rather than placeholder text, since a
                ' Guid property cannot carry a description.
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ElseIf ItemModel Is Nothing Then
                    ' Return Nothing in a Guid getter yields the default Guid value, not a null
                    ' reference, so callers never receive Nothing from this property.
                    Return Nothing
                Else
                    Return ItemModel.ContactID
                End If
            End Get

            Set(value As Guid)
                ' Value-type setters have no Nothing guard, because a Guid value cannot be Nothing
                ' here; only a missing model stops the write.
                If ItemModel IsNot Nothing Then
                    Dim _OldValue As Guid = ItemModel.ContactID
                    ' ChangePropertyValue receives the model property itself; the True/False it
                    ' returns gates only the ContactID notification, not the marking that follows.
                    If ChangePropertyValue(ItemModel.ContactID, value) Then RaisePropertyChanged("ContactID")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ContactID", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property ContactID_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("ContactID", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("ContactID", "Contact ID")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property ContactID_Visible As Boolean
            Get
                ' The user hook still takes precedence, with AlwaysHide and AlwaysShow handled as
                ' for the other fields.
                Select Case UserCodeCheckVisibility("ContactID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        ' ContactID has no list-mode test: under UseDefaultVisibility every view
                        ' mode shows it, whatever value it holds.
                        Select Case ViewMode
                            Case Else : Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property ContactID_ToolTip As String
            Get
                ' Falls back to "Enter ContactID" when the user tooltip is Nothing or empty.
                Dim UserDefinedValue As String = UserDefinedToolTip("ContactID")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter ContactID"
                Return UserDefinedValue
            End Get
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblDiary.DiaryID
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblDiary",
                  "DiaryID")>
        Public Property DiaryID As Guid
            Get
                ' Like ContactID, the design-mode value is a parsed Guid literal rather than text.
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                ElseIf ItemModel Is Nothing Then
                    ' Without a model this returns the default Guid value, because Nothing
                    ' converts to that for a value type.
                    Return Nothing
                Else
                    Return ItemModel.DiaryID
                End If
            End Get

            Set(value As Guid)
                ' Assigning DiaryID marks the row modified just like any data field, so changing
                ' the identifier is tracked through PropertyModified too.
                If ItemModel IsNot Nothing Then
                    Dim _OldValue As Guid = ItemModel.DiaryID
                    If ChangePropertyValue(ItemModel.DiaryID, value) Then RaisePropertyChanged("DiaryID")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("DiaryID", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property DiaryID_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("DiaryID", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("DiaryID", "Diary ID")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property DiaryID_Visible As Boolean
            Get
                ' DiaryID follows the same rule as ContactID: once the user hook leaves visibility
                ' to the default, it shows in every view mode, including lists.
                Select Case UserCodeCheckVisibility("DiaryID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case Else : Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property DiaryID_ToolTip As String
            Get
                ' Falls back to "Enter DiaryID" when no user tooltip is found.
                Dim UserDefinedValue As String = UserDefinedToolTip("DiaryID")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter DiaryID"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblContact.Email
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblContact",
                  "Email",
                  MaxLength:=100)>
        Public Property Email As String
            Get
                ' The design-mode placeholder is not an address; it only fills the bound control
                ' in the designer.
                If Bootstrapper.IsDesignMode Then
                    Return "(Email Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Email
                End If
            End Get

            Set(value As String)
                ' Assigning Nothing is ignored, so a bound control that pushes Nothing leaves the
                ' stored email unchanged; the setter does no format or length check, even though
                ' MaxLength metadata is attached.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.Email
                    ' Only a real change raises PropertyChanged for Email; the modified marking
                    ' below happens even when the same address is assigned again.
                    If ChangePropertyValue(ItemModel.Email, value) Then RaisePropertyChanged("Email")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("Email", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property Email_Label As String
            Get
                Dim UserDefinedValue As String = ""
                ' The language key and the fallback text are both "Email" here.
                If Not UserGetLabelDsc("Email", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("Email", "Email")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property Email_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Email")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' In list mode a missing or empty email hides the field; in design
                                ' mode the placeholder makes it visible.
                                If Email = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property Email_ToolTip As String
            Get
                ' Tooltip lookup follows the same user-first, "Enter Email"-second pattern as the
                ' other fields.
                Dim UserDefinedValue As String = UserDefinedToolTip("Email")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter Email"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblContact.FirstName
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblContact",
                  "FirstName",
                  MaxLength:=30)>
        Public Property FirstName As String
            Get
                ' Design mode yields "(FirstName Value)" so layout can be judged without data.
                If Bootstrapper.IsDesignMode Then
                    Return "(FirstName Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.FirstName
                End If
            End Get

            Set(value As String)
                ' The old value is read before the write so PropertyModified can report the
                ' previous name.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.FirstName
                    If ChangePropertyValue(ItemModel.FirstName, value) Then RaisePropertyChanged("FirstName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    ' PropertyModified is always the last step, after the model, collection and
                    ' item have been flagged as modified.
                    PropertyModified("FirstName", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property FirstName_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("FirstName", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("FirstName", "First Name")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property FirstName_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("FirstName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' A first name of Nothing or "" hides the field in list mode; any
                                ' non-empty name shows it.
                                If FirstName = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property FirstName_ToolTip As String
            Get
                Dim UserDefinedValue As String = UserDefinedToolTip("FirstName")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter FirstName"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblConfiguration.FromEmail
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("",
                  "FromEmail",
                  MaxLength:=128)>
        Public Property FromEmail As String
            Get
                ' Like BusinessTelNo, this field's editor attribute names no table, while the
                ' getter still reads ItemModel.FromEmail.
                If Bootstrapper.IsDesignMode Then
                    Return "(FromEmail Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.FromEmail
                End If
            End Get

            Set(value As String)
                ' Same guarded write as the other string fields: Nothing is skipped, and a missing
                ' model skips everything.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.FromEmail
                    If ChangePropertyValue(ItemModel.FromEmail, value) Then RaisePropertyChanged("FromEmail")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    ' The prior sender address is reported to PropertyModified after the item and
                    ' collection are flagged as modified.
                    PropertyModified("FromEmail", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property FromEmail_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("FromEmail", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("FromEmail", "From Email")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property FromEmail_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("FromEmail")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' An empty or missing sender address hides the field in list mode
                                ' only.
                                If FromEmail = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property FromEmail_ToolTip As String
            Get
                ' Falls back to "Enter FromEmail" when the user tooltip is empty.
                Dim UserDefinedValue As String = UserDefinedToolTip("FromEmail")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter FromEmail"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblContact.LastName
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblContact",
                  "LastName",
                  MaxLength:=30)>
        Public Property LastName As String
            Get
                ' Returns Nothing without a model, which the list-mode visibility test below
                ' treats as empty.
                If Bootstrapper.IsDesignMode Then
                    Return "(LastName Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.LastName
                End If
            End Get

            Set(value As String)
                ' Assigning an empty string is the only way to clear LastName through this setter,
                ' since Nothing is ignored.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.LastName
                    If ChangePropertyValue(ItemModel.LastName, value) Then RaisePropertyChanged("LastName")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("LastName", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property LastName_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("LastName", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("LastName", "Last Name")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property LastName_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("LastName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' For example, LastName "Smith" shows in list mode, while "" or a
                                ' missing model hides it.
                                If LastName = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property LastName_ToolTip As String
            Get
                Dim UserDefinedValue As String = UserDefinedToolTip("LastName")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter LastName"
                Return UserDefinedValue
            End Get
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblConfiguration.ReplyEmail
        ' Email used by client to reply to client they are not to reply to the original sender 
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("",
                  "ReplyEmail",
                  MaxLength:=128)>
        Public Property ReplyEmail As String
            Get
                ' Placeholder text for the designer; outside design mode the model value is
                ' returned unchanged.
                If Bootstrapper.IsDesignMode Then
                    Return "(ReplyEmail Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ReplyEmail
                End If
            End Get

            Set(value As String)
                ' The reply address goes through the same write sequence as the other string
                ' fields, with no length check despite its MaxLength metadata.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.ReplyEmail
                    If ChangePropertyValue(ItemModel.ReplyEmail, value) Then RaisePropertyChanged("ReplyEmail")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("ReplyEmail", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property ReplyEmail_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("ReplyEmail", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("ReplyEmail", "Reply Email")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property ReplyEmail_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ReplyEmail")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' A missing or empty reply address hides the field in list mode.
                                If ReplyEmail = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property ReplyEmail_ToolTip As String
            Get
                ' Falls back to "Enter ReplyEmail" when no user tooltip is defined.
                Dim UserDefinedValue As String = UserDefinedToolTip("ReplyEmail")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter ReplyEmail"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblDiary.SessionNo
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblDiary",
                  "SessionNo")>
        Public Property SessionNo As Integer
            Get
                ' Design mode shows 1, a value that passes the list-mode test in
                ' SessionNo_Visible.
                If Bootstrapper.IsDesignMode Then
                    Return 1
                ElseIf ItemModel Is Nothing Then
                    ' Nothing converts to 0 for an Integer, so with no model SessionNo reads 0 and
                    ' the field hides in list mode.
                    Return Nothing
                Else
                    Return ItemModel.SessionNo
                End If
            End Get

            Set(value As Integer)
                ' Integer setters have no Nothing guard; any value, including 0 or a negative
                ' number, is written when a model exists.
                If ItemModel IsNot Nothing Then
                    Dim _OldValue As Integer = ItemModel.SessionNo
                    If ChangePropertyValue(ItemModel.SessionNo, value) Then RaisePropertyChanged("SessionNo")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("SessionNo", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property SessionNo_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("SessionNo", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("SessionNo", "Session No")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property SessionNo_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("SessionNo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' Zero is treated as unset in list mode: SessionNo 0 hides the
                                ' field, while 3 shows it.
                                If SessionNo = 0 Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property SessionNo_ToolTip As String
            Get
                Dim UserDefinedValue As String = UserDefinedToolTip("SessionNo")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter SessionNo"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblDiary.StartDateTime
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Public ReadOnly Property StartDateTime_Formatted As String
            Get
                Dim UserDefinedValue As String = ""
                ' User hook first; otherwise the date is formatted with the current UI culture as
                ' day, abbreviated month and two-digit year, e.g. 1 Jan 2000 gives "01-Jan-00"
                ' under an English culture. Without a model StartDateTime is Date.MinValue, so
                ' this renders "01-Jan-01".
                If Not UserGetFormattedValue("StartDateTime", UserDefinedValue) Then UserDefinedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                Return UserDefinedValue
            End Get
        End Property

        ''' <summary>
        ''' Exposed as a non-nullable DateTime even though ItemModel.StartDateTime is nullable: it
        ''' is read with GetValueOrDefault and written back as DateTime?.
        ''' </summary>
        <VSEditor("tblDiary",
                  "StartDateTime")>
        Public Property StartDateTime As DateTime
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                ElseIf ItemModel Is Nothing Then
                    ' Nothing becomes Date.MinValue for a DateTime, the same value an empty model
                    ' date reads as, so StartDateTime_Visible treats both cases alike.
                    Return Nothing
                Else
                    ' An empty ItemModel.StartDateTime, as on a new record, is read as
                    ' Date.MinValue.
                    Return ItemModel.StartDateTime.GetValueOrDefault()
                End If
            End Get

            Set(value As DateTime)
                If ItemModel IsNot Nothing Then
                    ' The old value is read before the new one is written. An empty
                    ' ItemModel.StartDateTime is read as Date.MinValue.
                    Dim _OldValue As DateTime = ItemModel.StartDateTime.GetValueOrDefault()
                    ' Both StartDateTime and StartDateTime_Formatted are announced because the
                    ' formatted text derives from this value; in a single-line If the statement
                    ' after the colon also belongs to the Then branch. The value is always wrapped
                    ' as a DateTime?, so this setter never writes an empty date back to the model.
                    If ChangePropertyValue(ItemModel.StartDateTime, New DateTime?(value)) Then RaisePropertyChanged("StartDateTime") : RaisePropertyChanged("StartDateTime_Formatted")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("StartDateTime", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property StartDateTime_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("StartDateTime", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("StartDateTime", "Start Date Time")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property StartDateTime_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("StartDateTime")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' Date.MinValue stands for no date in list mode, covering both an
                                ' empty model value and a missing model.
                                If StartDateTime = Date.MinValue Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property StartDateTime_ToolTip As String
            Get
                ' Falls back to "Enter StartDateTime" when no user tooltip is found.
                Dim UserDefinedValue As String = UserDefinedToolTip("StartDateTime")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter StartDateTime"
                Return UserDefinedValue
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' tblDiary.Subject
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        <VSEditor("tblDiary",
                  "Subject",
                  MaxLength:=250)>
        Public Property Subject As String
            Get
                ' Design mode returns placeholder text; without a model the getter returns
                ' Nothing.
                If Bootstrapper.IsDesignMode Then
                    Return "(Subject Value)"
                ElseIf ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Subject
                End If
            End Get

            Set(value As String)
                ' Subject follows the same guarded write as the other string fields: Nothing is
                ' skipped, and no MaxLength check is made here.
                If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                    Dim _OldValue As String = ItemModel.Subject
                    If ChangePropertyValue(ItemModel.Subject, value) Then RaisePropertyChanged("Subject")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    PropertyModified("Subject", _OldValue, True)
                End If
            End Set
        End Property
        Public ReadOnly Property Subject_Label As String
            Get
                Dim UserDefinedValue As String = ""
                If Not UserGetLabelDsc("Subject", UserDefinedValue) Then UserDefinedValue = GalsaniaLanguage.GetLanguageString("Subject", "Subject")
                Return UserDefinedValue
            End Get
        End Property
        Public ReadOnly Property Subject_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Subject")
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow : Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultVisibility
                        Select Case ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.List
                                ' A missing or empty subject hides the field in list mode; other
                                ' view modes always show it under UseDefaultVisibility.
                                If Subject = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else : Return False
                End Select
            End Get
        End Property

        Public ReadOnly Property Subject_ToolTip As String
            Get
                ' Falls back to "Enter Subject" when the user tooltip is Nothing or empty.
                Dim UserDefinedValue As String = UserDefinedToolTip("Subject")
                If UserDefinedValue = "" Then UserDefinedValue = "Enter Subject"
                Return UserDefinedValue
            End Get
        End Property

#End Region 'Propertys

        ''' <summary>
        ''' Delegates to the parent collection; ?. yields Nothing when the collection was never
        ''' assigned, as happens for an item built in design mode.
        ''' </summary>
        Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
            Get
                Return ParentCollection?.ParentUpdateableViewModel
            End Get
        End Property

        ''' <summary>
        ''' Same delegation as ParentUpdateableViewModel, returning Nothing when no parent
        ''' collection is set.
        ''' </summary>
        Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
            Get
                Return ParentCollection?.ParentContainerViewModel
            End Get
        End Property

        ''' <summary>
        ''' Outside design mode, Attach both records the flag and adds the item to the collection's
        ''' VmList immediately, so an attached item is already in the list before
        ''' InitialiseViewModel runs.
        ''' </summary>
        Sub New(ParentCollection As Diary_SendRegisterNotificationsViewModelCollection, Attach As Boolean)
            ' Design mode skips all parent wiring: ParentListCollection and Attached are not
            ' assigned here, and the passed collection's VmList is not touched.
            If Bootstrapper.IsDesignMode = False Then
                Me.ParentListCollection = ParentCollection
                Me.Attached = Attach
                If Attach Then Me.ParentCollection.VmList.Add(Me)
            End If
            ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar are called; all
            ' three steps run in both design and normal mode.
            Me.ItemTypeDsc = "Diary_SendRegisterNotificationss"
            Me.InitialiseViewModel()
            Me.DefineMenuToolBar()
        End Sub

        Public Shared ReadOnly Property Diary_SendRegisterNotificationsViewModel_DesignMode As Diary_SendRegisterNotificationsViewModel
            Get
                Dim vm As Diary_SendRegisterNotificationsViewModel

                ' A fresh collection is built on every read of this property; in design mode the
                ' constructor ignores it, so the item is never added to its VmList.
                vm = New Diary_SendRegisterNotificationsViewModel(New Diary_SendRegisterNotificationsViewModelCollection, Attach:=True)
                Dim Model As New Models.Diary_SendRegisterNotificationsModel

                ' An empty model is assigned through ItemModelBase so ItemModel is not Nothing. In
                ' design mode the getters return their placeholders before ever reaching this
                ' model.
                vm.ItemModelBase = Model

                Return vm
            End Get
        End Property

    End Class
End Namespace
