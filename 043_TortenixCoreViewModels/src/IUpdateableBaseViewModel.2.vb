Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks

Partial Public Interface IUpdateableBaseViewModel
    Inherits IBaseViewModel


	Property IsDragMouseOver As Boolean

	Sub AfterViewModeChanged()


End Interface
