Public Enum MenuCommandType
  All = 0
  Hamburger = 1
  Home = 2
  Help = 3
  Menu = 4
  Section = 5
  ''' <summary>
  ''' A record card's list tabs: a fixed list, and one whose rows come from a query.
  ''' </summary>
  StaticListTab = 6
  DynamicListTab = 7
  ''' <summary>
  ''' Numbering jumps from 7 to 10, so values 8 and 9 are unused.
  ''' </summary>
  RecordCard = 10
  Tasks = 11
  Dashboard = 12
  Report = 13
  SingleRecordCard = 14
  Utility = 15
  Action = 16
  Assistance = 17
  UtilityList = 18
  QuerySelector = 19
  ' V5's menu types: Task is its name for Tasks.
  Group = 20
  TaskMenu = 21
  Form = 22
  RecordCardAddNew = 23
  RecordCardAddInfo = 24
  Task = Tasks

End Enum
