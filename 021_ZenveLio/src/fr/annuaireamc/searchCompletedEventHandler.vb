Option Strict Off
Option Explicit On

' The delegate of the searchCompleted event of the three AnnuaireAMC proxies (demo, test, prod).

Namespace ZenveLio.fr.annuaireamc.demo.ws
    Public Delegate Sub searchCompletedEventHandler(ByVal sender As Object, ByVal e As searchCompletedEventArgs)
End Namespace

Namespace ZenveLio.fr.annuaireamc.test.ws
    Public Delegate Sub searchCompletedEventHandler(ByVal sender As Object, ByVal e As searchCompletedEventArgs)
End Namespace

Namespace ZenveLio.fr.annuaireamc.ws
    Public Delegate Sub searchCompletedEventHandler(ByVal sender As Object, ByVal e As searchCompletedEventArgs)
End Namespace
