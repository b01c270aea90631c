''' <summary>
''' View side of a content container. It receives task panel content and can be cleared.
''' </summary>
Partial Public Interface IContentContainerView

  'Implemented In TileWithTasks only at the moment.
  'Developers should add a task panel to the Tiles in the view that has a g_ControlName of "TaskPanel" This will display on the View event.
  'To have a slicker design change the IsTaskPanelVisible to type Boolean and add a PropertVisibilotyConverter to Convert Bool to hidden, notvisible.
  'This approach however makes the panel static rather than an accORDIAN
  Sub SetTaskPanel(ByVal Content As Object)

  Sub Clear()

End Interface
