''' <summary>
''' Contains no code beyond inheriting from UserControlBaseView, which supplies all behaviour.
''' </summary>
Public Class ucAuditionSubject
    Inherits UserControlBaseView


End Class
