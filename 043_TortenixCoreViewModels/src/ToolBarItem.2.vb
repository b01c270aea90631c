Imports System.Windows.Input

''' <summary>
''' Toolbar entry whose visibility and tooltip can be recomputed through optional functions, with
''' fallbacks for its path and description.
''' </summary>
Partial Public Class ToolBarItem
    Inherits BaseViewModel

    ''' <summary>
    ''' Button starts at 1, so an unset value of 0 matches no member, and the rest follow as 2 to 5.
    ''' </summary>

#Region "Visible"

#End Region

#Region "Type"


#End Region

#Region "Key"


#End Region

#Region "Tooltip"


#End Region

#Region "Visibility"

#End Region

#Region "Button Path"


#End Region

#Region "Toolbar Description"

    'Normally this is the same as the tooltip (except in the case of buttons with side text and small buttons with side text)

#End Region

#Region "Item visibility condition - return true for show, false for hide"

#End Region

#Region "Tooltip - does not have to be static"

#End Region

End Class
