' A member of 013's ILKBaseViewModelCollection that names 013's DisplayContainerViewModel; it can't stand in 043, so this piece is out of 043's build.
Partial Public Interface ILKBaseViewModelCollection

    Property DisplayContainerViewModel As DisplayContainerViewModel
End Interface
