Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading
Imports Tortenix.Xperios.ViewModels.XperiosLanguage


Public Class NoteOfInterest_SelectByContactIDViewModel
    Inherits ListItemBaseViewModel

#Region "ParentCollection Property"
    '------------------------------------------------------------------------------
    '   Property:       ParentCollection
    '   Description:    This property provides access to the collection level view 
    '                   model that controls this item level view model object.
    '------------------------------------------------------------------------------
    Public ReadOnly Property ParentCollection() As NoteOfInterest_SelectByContactIDViewModelCollection
        Get
            ' ParentListCollection from the base class is narrowed implicitly to the collection
            ' type. If the base holds an object of another type, this getter throws
            ' InvalidCastException. If it holds Nothing, Nothing is returned.
            Return ParentListCollection
        End Get
    End Property
#End Region

#Region "ItemModel Property"
    '-----------------------------------------------------------------------------------
    '   Property:       ItemModel
    '   Description:    This property provides access to the master model class
    '                   instance controlled by this instance of the viewModel.  
    '                   
    '-----------------------------------------------------------------------------------
    Public Shadows Property ItemModel() As NoteOfInterest_SelectByContactIDModel
        Get
            ' Shadows hides the base member instead of overriding it. Code that holds this object
            ' through the base type reaches the base ItemModel, while this typed property reads
            ' and writes ItemModelBase.
            Return ItemModelBase
        End Get
        Set(value As NoteOfInterest_SelectByContactIDModel)
            ' The value is narrowed into the base storage with no further work here, so setting
            ' the model does not itself raise change events for the field properties.
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Closed_Formatted Property"
    '-----------------------------------------------------------------------------------
    '   Property:       Closed_Formatted
    '   Description:    This property provides the display version of the models
    '                   'Closed' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property Closed_Formatted As String
        Get
            Dim Result As String = ""

            ' When the user hook returns False, the built-in formatting applies. When Closed holds
            ' no value, the result stays "", so an empty date shows as blank text.
            If UserGetFormattedValue("Closed", Result) = False Then
                If Closed.HasValue Then
                    ' The format "dd-MMM-yy" gives a two-digit day, the month abbreviation of the
                    ' current UI culture and a two-digit year. For example, the design sample
                    ' shows as "01-Jan-00" under an English UI culture. CurrentUICulture is used,
                    ' not CurrentCulture.
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Closed)
                End If
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "Closed Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       Closed
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "Closed")>
    Public Property Closed() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed sample date, held as a string and turned into a Date
                ' by VB's implicit conversion. This line compiles only with Option Strict off.
                ' With the format used below, the sample displays as "01-Jan-00".
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.Closed.HasValue Then
                    Return ItemModel.Closed
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified below
                ' receives what the field held before this edit.
                Dim oldModelValue As Date? = ItemModel.Closed

                ' The result only decides whether change events are raised. The modified flags and
                ' the edit log below are set regardless.
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.Closed, value, "Closed")

                If PropertyChanged Then
                    ' Closed_Formatted and Closed_Visible are derived from Closed, so bindings to
                    ' them are told to refresh as well. None of the three events is raised when
                    ' the value is unchanged.
                    RaisePropertyChanged("Closed")
                    RaisePropertyChanged("Closed_Formatted")
                    RaisePropertyChanged("Closed_Visible")
                End If

                ' This step and the ones below run even when ChangePropertyValue reports no
                ' change. Assigning the current value again still marks the model, this row and,
                ' if attached, the parent list as modified, and still logs the edit.
                ItemModel.MarkAsModified()

                ' Only a row attached to the parent collection raises the list-level flag. A
                ' detached row records the change on itself and its model only.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                ' The row is flagged before PropertyModified is called, so the edit is logged with
                ' the row already marked modified.
                Me.Modified = True
                PropertyModified("Closed", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "Closed_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       Closed_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'Closed' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property Closed_Label As String
        Get
            Dim Result As String = ""

            ' A user-defined label takes precedence. Only when UserGetLabelDsc returns False is
            ' the text taken from GetLanguageString, keyed by the property name.
            If UserGetLabelDsc("Closed", Result) = False Then
                Result = GetLanguageString("Closed", "Closed")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "Closed_IsChecked Property"
    '------------------------------------------------------------------------------------------------------------
    '   Property:       Closed_IsChecked
    '   Description:    This property provides a True/False value which indicates whether or not the Closed
    '                   property has been populated with a valid value. 
    '                  
    '------------------------------------------------------------------------------------------------------------
    Public Property Closed_IsChecked() As Boolean
        Get
            ' The box is checked exactly when Closed holds a value. There is no separate stored
            ' state, so the getter always reflects the model.
            Return Closed.HasValue
        End Get
        Set(value As Boolean)
            Dim PropertyChanged As Boolean
            ' Despite its name, this variable holds whether the field had a value before the
            ' toggle, which is the old checked state. It is passed to PropertyModified below as
            ' the old value.
            PropertyChanged = Closed.HasValue

            If value = False Then
                ' The assignment goes through the Closed property, not the model, so the full
                ' Closed setter runs. That includes its change events, the modified flags and the
                ' log entry for Closed, which precedes the Closed_IsChecked entry below.
                Closed = Nothing
            Else
                ' Checking the box always sets today's date with the time part cleared, replacing
                ' any date held before. Unchecking and then checking again therefore loses the
                ' earlier date.
                Closed = Date.Now.Date
            End If

            ' These events are raised even when the checked state did not change. Closed_Visible
            ' may already have been raised once by the Closed setter.
            RaisePropertyChanged("Closed_IsChecked")
            RaisePropertyChanged("Closed_Visible")
            PropertyModified("Closed_IsChecked", PropertyChanged, True)
        End Set
    End Property
#End Region

#Region "Closed_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       Closed_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'Closed' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property Closed_Visible As Boolean
        Get
            ' The user hook decides first. Any result other than the three listed values hides the
            ' field.
            Select Case UserCodeCheckVisibility("Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    ' Under AutoComponent, entry-field mode hides the field while it has no value,
                    ' and every other view mode shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        If Not Closed.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Closed_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       Closed_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property Closed_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Closed")

            ' Comparing with "" also matches Nothing in VB, so both a missing and an empty user
            ' tool tip fall back to the fixed text.
            If Result = "" Then
                Result = "Enter Closed"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "ContactID Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       ContactID
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldModelValue As Guid = ItemModel.ContactID

                ' Only ContactID itself is raised, because no formatted or visibility property in
                ' this class reads the ContactID value.
                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.ContactID, value, "ContactID")

                If PropertyChanged Then
                    RaisePropertyChanged("ContactID")
                End If

                ' As with Closed, the model, the row and an attached parent are marked modified,
                ' and the edit is logged, even when the Guid is unchanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("ContactID", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "ContactID_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       ContactID_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'ContactID' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("ContactID", Result) = False Then
                Result = GetLanguageString("ContactID", "Contact ID")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "ContactID_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       ContactID_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'ContactID' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' Both branches return True, so under AutoComponent ContactID is shown in
                        ' every view mode whatever its value.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ContactID_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       ContactID_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ContactID")

            If Result = "" Then
                Result = "Enter ContactID"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "DateOfInterest_Formatted Property"
    '-----------------------------------------------------------------------------------
    '   Property:       DateOfInterest_Formatted
    '   Description:    This property provides the display version of the models
    '                   'DateOfInterest' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property DateOfInterest_Formatted As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("DateOfInterest", Result) = False Then
                ' Unlike the nullable dates, DateOfInterest is always formatted. With no model the
                ' getter returns Nothing, which for a Date is Date.MinValue, so the text becomes
                ' "01-Jan-01" rather than "".
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateOfInterest)
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "DateOfInterest Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       DateOfInterest
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "DateOfInterest")>
    Public Property DateOfInterest() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.DateOfInterest
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldModelValue As Date = ItemModel.DateOfInterest

                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.DateOfInterest, value, "DateOfInterest")

                If PropertyChanged Then
                    RaisePropertyChanged("DateOfInterest")
                    ' Only the value and its formatted text are refreshed when DateOfInterest
                    ' changes.
                    RaisePropertyChanged("DateOfInterest_Formatted")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("DateOfInterest", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "DateOfInterest_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       DateOfInterest_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'DateOfInterest' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property DateOfInterest_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("DateOfInterest", Result) = False Then
                Result = GetLanguageString("DateOfInterest", "Date Of Interest")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "DateOfInterest_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       DateOfInterest_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'DateOfInterest' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property DateOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' Comparing a Date with Nothing tests for Date.MinValue, the default of
                        ' the Date type. In entry mode the field is hidden only when it holds that
                        ' default, never for a real date.
                        If DateOfInterest = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "DateOfInterest_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       DateOfInterest_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property DateOfInterest_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DateOfInterest")

            If Result = "" Then
                Result = "Enter DateOfInterest"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "LastAcknowledged_Formatted Property"
    '-----------------------------------------------------------------------------------
    '   Property:       LastAcknowledged_Formatted
    '   Description:    This property provides the display version of the models
    '                   'LastAcknowledged' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property LastAcknowledged_Formatted As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("LastAcknowledged", Result) = False Then
                ' As with Closed, an empty LastAcknowledged gives "". A value is shown in the UI
                ' culture's "dd-MMM-yy" form, for example "01-Jan-00" for the design sample.
                If LastAcknowledged.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastAcknowledged)
                End If
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "LastAcknowledged Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       LastAcknowledged
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "LastAcknowledged")>
    Public Property LastAcknowledged() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the same sample date as the other date fields, converted
                ' implicitly from the string.
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.LastAcknowledged.HasValue Then
                    Return ItemModel.LastAcknowledged
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                ' The old value is read first so the edit log gets the pre-edit date.
                Dim oldModelValue As Date? = ItemModel.LastAcknowledged

                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.LastAcknowledged, value, "LastAcknowledged")

                If PropertyChanged Then
                    ' LastAcknowledged_Formatted and LastAcknowledged_Visible depend on this value
                    ' and are refreshed with it, but only when it actually changed.
                    RaisePropertyChanged("LastAcknowledged")
                    RaisePropertyChanged("LastAcknowledged_Formatted")
                    RaisePropertyChanged("LastAcknowledged_Visible")
                End If

                ' The modified flags and the log entry below are set even when the value is
                ' unchanged, as in the other setters.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("LastAcknowledged", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "LastAcknowledged_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       LastAcknowledged_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'LastAcknowledged' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property LastAcknowledged_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("LastAcknowledged", Result) = False Then
                Result = GetLanguageString("LastAcknowledged", "Last Acknowledged")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "LastAcknowledged_IsChecked Property"
    '------------------------------------------------------------------------------------------------------------
    '   Property:       LastAcknowledged_IsChecked
    '   Description:    This property provides a True/False value which indicates whether or not the LastAcknowledged
    '                   property has been populated with a valid value. 
    '                  
    '------------------------------------------------------------------------------------------------------------
    Public Property LastAcknowledged_IsChecked() As Boolean
        Get
            Return LastAcknowledged.HasValue
        End Get
        Set(value As Boolean)
            Dim PropertyChanged As Boolean
            ' This holds the previous checked state, not a change flag. It is logged as the old
            ' value of LastAcknowledged_IsChecked.
            PropertyChanged = LastAcknowledged.HasValue

            If value = False Then
                LastAcknowledged = Nothing
            Else
                ' Checking the box stamps today's date without a time and overwrites any earlier
                ' acknowledgement date.
                LastAcknowledged = Date.Now.Date
            End If

            ' These are raised whether or not the checked state changed.
            RaisePropertyChanged("LastAcknowledged_IsChecked")
            RaisePropertyChanged("LastAcknowledged_Visible")
            PropertyModified("LastAcknowledged_IsChecked", PropertyChanged, True)
        End Set
    End Property
#End Region

#Region "LastAcknowledged_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       LastAcknowledged_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'LastAcknowledged' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property LastAcknowledged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastAcknowledged")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' In entry-field mode an empty LastAcknowledged is hidden, and other modes
                        ' always show it.
                        If Not LastAcknowledged.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LastAcknowledged_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       LastAcknowledged_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property LastAcknowledged_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("LastAcknowledged")

            If Result = "" Then
                Result = "Enter LastAcknowledged"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NextAcknowledgmentDue_Formatted Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NextAcknowledgmentDue_Formatted
    '   Description:    This property provides the display version of the models
    '                   'NextAcknowledgmentDue' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NextAcknowledgmentDue_Formatted As String
        Get
            Dim Result As String = ""

            If UserGetFormattedValue("NextAcknowledgmentDue", Result) = False Then
                ' An empty NextAcknowledgmentDue formats as "". A user-hook value, when supplied,
                ' replaces the built-in format.
                If NextAcknowledgmentDue.HasValue Then
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NextAcknowledgmentDue)
                End If
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NextAcknowledgmentDue Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       NextAcknowledgmentDue
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "NextAcknowledgmentDue")>
    Public Property NextAcknowledgmentDue() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.NextAcknowledgmentDue.HasValue Then
                    Return ItemModel.NextAcknowledgmentDue
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                ' The pre-edit value is captured before ChangePropertyValue so it can be logged.
                Dim oldModelValue As Date? = ItemModel.NextAcknowledgmentDue

                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.NextAcknowledgmentDue, value, "NextAcknowledgmentDue")

                If PropertyChanged Then
                    ' The formatted and visibility properties derive from this value, so they are
                    ' refreshed together, and only on a real change.
                    RaisePropertyChanged("NextAcknowledgmentDue")
                    RaisePropertyChanged("NextAcknowledgmentDue_Formatted")
                    RaisePropertyChanged("NextAcknowledgmentDue_Visible")
                End If

                ' This runs even for an unchanged value, so the row and an attached list are still
                ' marked modified.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("NextAcknowledgmentDue", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "NextAcknowledgmentDue_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NextAcknowledgmentDue_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'NextAcknowledgmentDue' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NextAcknowledgmentDue_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("NextAcknowledgmentDue", Result) = False Then
                Result = GetLanguageString("NextAcknowledgmentDue", "Next Acknowledgment Due")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NextAcknowledgmentDue_IsChecked Property"
    '------------------------------------------------------------------------------------------------------------
    '   Property:       NextAcknowledgmentDue_IsChecked
    '   Description:    This property provides a True/False value which indicates whether or not the NextAcknowledgmentDue
    '                   property has been populated with a valid value. 
    '                  
    '------------------------------------------------------------------------------------------------------------
    Public Property NextAcknowledgmentDue_IsChecked() As Boolean
        Get
            Return NextAcknowledgmentDue.HasValue
        End Get
        Set(value As Boolean)
            Dim PropertyChanged As Boolean
            ' This holds the old checked state and is logged as the previous value of
            ' NextAcknowledgmentDue_IsChecked.
            PropertyChanged = NextAcknowledgmentDue.HasValue

            If value = False Then
                NextAcknowledgmentDue = Nothing
            Else
                ' Checking sets today's date with the time cleared, replacing any due date set
                ' before.
                NextAcknowledgmentDue = Date.Now.Date
            End If

            ' These are raised unconditionally after the date setter has run.
            RaisePropertyChanged("NextAcknowledgmentDue_IsChecked")
            RaisePropertyChanged("NextAcknowledgmentDue_Visible")
            PropertyModified("NextAcknowledgmentDue_IsChecked", PropertyChanged, True)
        End Set
    End Property
#End Region

#Region "NextAcknowledgmentDue_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NextAcknowledgmentDue_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'NextAcknowledgmentDue' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NextAcknowledgmentDue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NextAcknowledgmentDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' In entry-field mode an empty due date hides the field, and other modes
                        ' show it.
                        If Not NextAcknowledgmentDue.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NextAcknowledgmentDue_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NextAcknowledgmentDue_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NextAcknowledgmentDue_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("NextAcknowledgmentDue")

            If Result = "" Then
                Result = "Enter NextAcknowledgmentDue"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterest Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       NoteOfInterest
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "NoteOfInterest")>
    Public Property NoteOfInterest() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterest
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The pre-edit Guid is kept for the edit log.
                Dim oldModelValue As Guid = ItemModel.NoteOfInterest

                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.NoteOfInterest, value, "NoteOfInterest")

                If PropertyChanged Then
                    RaisePropertyChanged("NoteOfInterest")
                End If

                ' The model, the row and an attached parent are flagged even when the Guid is
                ' unchanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("NoteOfInterest", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "NoteOfInterest_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterest_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'NoteOfInterest' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterest_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("NoteOfInterest", Result) = False Then
                Result = GetLanguageString("NoteOfInterest", "Note Of Interest")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterest_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterest_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'NoteOfInterest' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' Both branches return True, so under AutoComponent NoteOfInterest is
                        ' always shown.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NoteOfInterest_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterest_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterest_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("NoteOfInterest")

            If Result = "" Then
                Result = "Enter NoteOfInterest"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestArea Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       NoteOfInterestArea
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterest", "NoteOfInterestArea")>
    Public Property NoteOfInterestArea() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestArea
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The pre-edit Guid is kept for the edit log.
                Dim oldModelValue As Guid = ItemModel.NoteOfInterestArea

                Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.NoteOfInterestArea, value, "NoteOfInterestArea")

                If PropertyChanged Then
                    RaisePropertyChanged("NoteOfInterestArea")
                End If

                ' Flags and the log entry are set even when the Guid is unchanged.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Me.Modified = True
                PropertyModified("NoteOfInterestArea", oldModelValue, True)
            End If
        End Set
    End Property
#End Region

#Region "NoteOfInterestArea_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestArea_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'NoteOfInterestArea' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestArea_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("NoteOfInterestArea", Result) = False Then
                Result = GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestArea_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestArea_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'NoteOfInterestArea' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' Both branches return True, so under AutoComponent NoteOfInterestArea is
                        ' always shown.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NoteOfInterestArea_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestArea_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestArea_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("NoteOfInterestArea")

            ' A missing or empty user tool tip falls back to the fixed text.
            If Result = "" Then
                Result = "Enter NoteOfInterestArea"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestDsc Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       NoteOfInterestDsc
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestDsc", MaxLength:=100)>
    Public Property NoteOfInterestDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the property name in brackets as sample text, so the layout
                ' has visible content.
                Return "(NoteOfInterestDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored. The model keeps its old text, and nothing is marked
            ' modified or logged. An empty string passes this check, so clearing the field is
            ' recorded as an edit.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old text is read before ChangePropertyValue so PropertyModified logs the
                    ' pre-edit value.
                    Dim oldModelValue As String = ItemModel.NoteOfInterestDsc

                    Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.NoteOfInterestDsc, value, "NoteOfInterestDsc")

                    If PropertyChanged Then
                        RaisePropertyChanged("NoteOfInterestDsc")
                    End If

                    ' Past the Nothing check, this runs even when the text is unchanged.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("NoteOfInterestDsc", oldModelValue, True)
                End If
            End If
        End Set
    End Property
#End Region

#Region "NoteOfInterestDsc_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestDsc_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'NoteOfInterestDsc' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestDsc_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("NoteOfInterestDsc", Result) = False Then
                ' The second argument matches the one used for NoteOfInterest ("Note Of
                ' Interest"). Only the key differs, so without a user label both fields can carry
                ' the same text.
                Result = GetLanguageString("NoteOfInterestDsc", "Note Of Interest")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestDsc_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestDsc_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'NoteOfInterestDsc' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' VB string equality treats Nothing as equal to "". In entry mode the
                        ' field is therefore hidden both when the text is Nothing and when it is
                        ' empty.
                        If NoteOfInterestDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NoteOfInterestDsc_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestDsc_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestDsc_ToolTip As String
        Get
            ' A Nothing result compares equal to "" here, so the fixed text is used for both
            ' cases.
            Dim Result As String = UserDefinedToolTip("NoteOfInterestDsc")

            If Result = "" Then
                Result = "Enter NoteOfInterestDsc"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestFullDsc Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       NoteOfInterestFullDsc
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestFullDsc", MaxLength:=4000)>
    Public Property NoteOfInterestFullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NoteOfInterestFullDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestFullDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as well, while an empty string is accepted and recorded as
            ' an edit.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldModelValue As String = ItemModel.NoteOfInterestFullDsc

                    Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.NoteOfInterestFullDsc, value, "NoteOfInterestFullDsc")

                    If PropertyChanged Then
                        RaisePropertyChanged("NoteOfInterestFullDsc")
                    End If

                    ' The model, the row and an attached list are flagged even when the text is
                    ' unchanged.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("NoteOfInterestFullDsc", oldModelValue, True)
                End If
            End If
        End Set
    End Property
#End Region

#Region "NoteOfInterestFullDsc_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestFullDsc_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'NoteOfInterestFullDsc' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestFullDsc_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("NoteOfInterestFullDsc", Result) = False Then
                ' A user label from UserGetLabelDsc takes precedence. Otherwise the language
                ' string is keyed by the property name.
                Result = GetLanguageString("NoteOfInterestFullDsc", "Note Of Interest Full")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestFullDsc_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestFullDsc_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'NoteOfInterestFullDsc' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' Nothing and "" compare equal in VB, so either one hides the field in
                        ' entry-field mode.
                        If NoteOfInterestFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NoteOfInterestFullDsc_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestFullDsc_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestFullDsc_ToolTip As String
        Get
            ' As with the other fields, the user tool tip wins when it is non-empty.
            Dim Result As String = UserDefinedToolTip("NoteOfInterestFullDsc")

            If Result = "" Then
                Result = "Enter NoteOfInterestFullDsc"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestProgressInfo Property"
    '-----------------------------------------------------------------------------------------------------
    '   Property:       NoteOfInterestProgressInfo
    '   Description:    This property provides the formatted version of the string value stored by the 
    '                   model property when accessed through the ItemModel property.  All data conversions and 
    '                   value trims must be carried out here to confirm to the properties data usage within 
    '                   the database. 
    '-----------------------------------------------------------------------------------------------------
    <VSEditor("tblNoteOfInterestArea", "NoteOfInterestProgressInfo", MaxLength:=4000)>
    Public Property NoteOfInterestProgressInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NoteOfInterestProgressInfo Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoteOfInterestProgressInfo
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value leaves the model untouched and logs nothing, while "" is recorded.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldModelValue As String = ItemModel.NoteOfInterestProgressInfo

                    Dim PropertyChanged As Boolean = ChangePropertyValue(ItemModel.NoteOfInterestProgressInfo, value, "NoteOfInterestProgressInfo")

                    If PropertyChanged Then
                        RaisePropertyChanged("NoteOfInterestProgressInfo")
                    End If

                    ' The flags and the log entry follow even when the text is unchanged.
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If

                    Me.Modified = True
                    PropertyModified("NoteOfInterestProgressInfo", oldModelValue, True)
                End If
            End If
        End Set
    End Property
#End Region

#Region "NoteOfInterestProgressInfo_Label Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestProgressInfo_Label
    '   Description:    This property provides the display label for assigned to any
    '                   user interface components requiring to be labelled with the 
    '                   models 'NoteOfInterestProgressInfo' property.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestProgressInfo_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("NoteOfInterestProgressInfo", Result) = False Then
                Result = GetLanguageString("NoteOfInterestProgressInfo", "Note Of Interest Progress Info")
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "NoteOfInterestProgressInfo_Visible Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestProgressInfo_Visible
    '   Description:    This property controls the visibility of any user interface 
    '                   components linked to the models 'NoteOfInterestProgressInfo' property. 
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestProgressInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoteOfInterestProgressInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideComponent
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowComponent
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoComponent
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EntryField Then
                        ' Both Nothing and "" hide the field in entry-field mode.
                        If NoteOfInterestProgressInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "NoteOfInterestProgressInfo_ToolTip Property"
    '-----------------------------------------------------------------------------------
    '   Property:       NoteOfInterestProgressInfo_ToolTip
    '   Description:    This property provides the display tool tip for assigned to 
    '                   any user interface components to provide users with guidance 
    '                   on any specific data requirements.
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property NoteOfInterestProgressInfo_ToolTip As String
        Get
            ' An empty or missing user tool tip falls back to the fixed "Enter …" text.
            Dim Result As String = UserDefinedToolTip("NoteOfInterestProgressInfo")

            If Result = "" Then
                Result = "Enter NoteOfInterestProgressInfo"
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "ParentUpdateableViewModel Property"
    '-----------------------------------------------------------------------------------
    '   Property:       ParentUpdateableViewModel
    '   Description:    This property provides access to the first parent view model
    '                   found in the ViewModel chain that is an updateable view model.
    '                   It identifies where any modifications within this view model
    '                   should be reported to. 
    '
    '                   For this control these modifications are reported to the
    '                   parent collection view model
    '                   (NoteOfInterest_SelectByContactIDViewModelCollection).
    '                       
    '                   This relationship is known and controlled by the owner of this
    '                   view model instance.  
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Without a parent collection there is no updateable ancestor, and Nothing is
            ' returned. Otherwise the collection's own answer is passed through unchanged.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
#End Region

#Region "ParentContainerViewModel Property"
    '-----------------------------------------------------------------------------------
    '   Property:       ParentContainerViewModel 
    '   Description:    This property provides access to the first parent view model
    '                   found in the ViewModel chain that is a container view model. 
    '                   It identifies the parent view model to be queried for data 
    '                   relating to this view model.  
    '
    '                   For this control these queries are directed to the
    '                   parent collection view model
    '                   (NoteOfInterest_SelectByContactIDViewModelCollection).
    '                       
    '                   This relationship is known and controlled by the owner of this
    '                   view model instance.  
    '-----------------------------------------------------------------------------------
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' The same rule as ParentUpdateableViewModel applies: Nothing without a parent
            ' collection, otherwise the collection's container.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' In design mode both arguments are ignored: no parent is stored, Attached is not set, and the
    ''' row joins no list. ItemTypeDsc and the two initialisation calls run in every mode.
    ''' </summary>
    Public Sub New(ParentCollection As NoteOfInterest_SelectByContactIDViewModelCollection, Attach As Boolean)
        MyBase.New()
        If Bootstrapper.IsDesignMode = False Then
            ' The parent must be stored before the attach step, because Me.ParentCollection below
            ' reads it back through ParentListCollection. Reversing the order would add the row
            ' through a parent not yet set.
            MyBase.ParentListCollection = ParentCollection

            Me.Attached = Attach
            If Attach Then
                ' The constructor parameter has the same name as the property, so Me. is needed to
                ' reach the property. Both refer to the same collection at this point. Only rows
                ' created with Attach = True join VmList.
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If

        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar, so anything
        ' those calls read from it already sees this value.
        ItemTypeDsc = "NoteOfInterest_SelectByContactIDs"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a new collection, row and empty model, and nothing is cached between reads.
    ''' </summary>
    Public Shared ReadOnly Property NoteOfInterest_SelectByContactIDViewModel_DesignMode() As NoteOfInterest_SelectByContactIDViewModel
        Get
            ' When IsDesignMode is True, the True passed for Attach has no effect, because the
            ' constructor skips the attach step.
            Dim DesignVM As New NoteOfInterest_SelectByContactIDViewModel(New NoteOfInterest_SelectByContactIDViewModelCollection, True)
            Dim DesignModel As New NoteOfInterest_SelectByContactIDModel()

            ' The empty model is assigned through ItemModelBase directly. In design mode the field
            ' getters return their sample values before they consult it.
            DesignVM.ItemModelBase = DesignModel

            Return DesignVM
        End Get
    End Property
    '------------------------------------------------------------------------------------------
    '   Constructor:    NoteOfInterest_SelectByContactIDViewModel
    '   
    '   Parameters:     ParentCollection (NoteOfInterest_SelectByContactIDViewModelCollection) - The Collection View model
    '                                                          that will managed this item level
    '                                                          view model object. 
    '                   Attach (Boolean) - A value of True indicates that this vm should 
    '                                      be included in the parent collection vm current
    '                                      collection of vms
    '   Description:    Creates a new instance of the Form View  Model control
    '                   object. 
    '                   ItemTypeDsc identifies the description of this model item for
    '                   use in the create menu option.
    '------------------------------------------------------------------------------------------

#End Region

End Class
