''' <summary>
''' Public, since FSXE_Data_Class.transType (a public field) names its TransitionTypes.
''' </summary>
Public Class ImageTransitionControl

    ''' <summary>How one slideshow image gives way to the next.</summary>
    Public Enum TransitionTypes
        None = 0
        Fade = 1
        SlideLeft = 2
        SlideRight = 3
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub

End Class
