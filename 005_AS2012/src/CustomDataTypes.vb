Option Strict On
Option Explicit On
Option Infer On
Imports UI.UserControls
Partial Public Class ASA_Data
    Partial Class Policies

    End Class

    Partial Class Services

    End Class

    Partial Class FlightPlan

    End Class

    Partial Class Formatting

    End Class

    Partial Class ML

    End Class

    Partial Class Effects

    End Class

    Partial Class Utility
        
    End Class

End Class

Namespace Splash
    ''' <summary>
    ''' Contains all Data related to the Splash Screen and Progress Bars
    ''' </summary>
    Partial Public Class CustomSplash
        ''' <summary>
        ''' Contains data about the Splash Screen, and files to load
        ''' </summary>
        Partial Public MustInherit Class SplashData

        End Class
    End Class
End Namespace
