''' <summary>
''' Schermata di attesa mostrata all'avvio (SplashScreen di My.Application) finché FormJoint non è pronta.
''' </summary>
Public Class waitLancio

End Class
