Namespace Cylaza.Mediware.CAS.Core

    ' The menus of the program; the screen reads its rights through UserProfileDAL.
    Public Class MenuBLL
    End Class

End Namespace
