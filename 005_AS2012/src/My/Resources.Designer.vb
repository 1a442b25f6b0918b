Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The part's string resources (My/Resources.resx): METAR tokens and number formats that
    ''' ASA_Interpolation builds METAR lines from, and its log and marker names.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AS2012.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Space() As String
            Get
                Return ResourceManager.GetString("Space", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DoubleSpace() As String
            Get
                Return ResourceManager.GetString("DoubleSpace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property period() As String
            Get
                Return ResourceManager.GetString("period", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PointZero() As String
            Get
                Return ResourceManager.GetString("PointZero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property minus() As String
            Get
                Return ResourceManager.GetString("minus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property s() As String
            Get
                Return ResourceManager.GetString("s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property a() As String
            Get
                Return ResourceManager.GetString("a", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Q() As String
            Get
                Return ResourceManager.GetString("Q", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property g() As String
            Get
                Return ResourceManager.GetString("g", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property v() As String
            Get
                Return ResourceManager.GetString("v", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property KTS() As String
            Get
                Return ResourceManager.GetString("KTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SM() As String
            Get
                Return ResourceManager.GetString("SM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SM10() As String
            Get
                Return ResourceManager.GetString("SM10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property v10KM() As String
            Get
                Return ResourceManager.GetString("v10KM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property vSM04() As String
            Get
                Return ResourceManager.GetString("vSM04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property vSM14() As String
            Get
                Return ResourceManager.GetString("vSM14", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property vSM12() As String
            Get
                Return ResourceManager.GetString("vSM12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property vSM34() As String
            Get
                Return ResourceManager.GetString("vSM34", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BR() As String
            Get
                Return ResourceManager.GetString("BR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FG() As String
            Get
                Return ResourceManager.GetString("FG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HZ() As String
            Get
                Return ResourceManager.GetString("HZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TS() As String
            Get
                Return ResourceManager.GetString("TS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property m_s_TS() As String
            Get
                Return ResourceManager.GetString("m_s_TS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property p_TS() As String
            Get
                Return ResourceManager.GetString("p_TS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RA() As String
            Get
                Return ResourceManager.GetString("RA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property m_s_RA() As String
            Get
                Return ResourceManager.GetString("m_s_RA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property p_RA() As String
            Get
                Return ResourceManager.GetString("p_RA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SN() As String
            Get
                Return ResourceManager.GetString("SN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property m_s_SN() As String
            Get
                Return ResourceManager.GetString("m_s_SN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property p_SN() As String
            Get
                Return ResourceManager.GetString("p_SN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FEW() As String
            Get
                Return ResourceManager.GetString("FEW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SCT() As String
            Get
                Return ResourceManager.GetString("SCT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BKN() As String
            Get
                Return ResourceManager.GetString("BKN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OVC() As String
            Get
                Return ResourceManager.GetString("OVC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CLR() As String
            Get
                Return ResourceManager.GetString("CLR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CB() As String
            Get
                Return ResourceManager.GetString("CB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FormatTwoDigitInteger() As String
            Get
                Return ResourceManager.GetString("FormatTwoDigitInteger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FormatThreeDigitInteger() As String
            Get
                Return ResourceManager.GetString("FormatThreeDigitInteger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FormatFourDigitInteger() As String
            Get
                Return ResourceManager.GetString("FormatFourDigitInteger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TwoDPrecision() As String
            Get
                Return ResourceManager.GetString("TwoDPrecision", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ddHHmmZ() As String
            Get
                Return ResourceManager.GetString("ddHHmmZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Unknown() As String
            Get
                Return ResourceManager.GetString("Unknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ManualInterpolation() As String
            Get
                Return ResourceManager.GetString("ManualInterpolation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReflectionRelatedTerms() As String
            Get
                Return ResourceManager.GetString("ReflectionRelatedTerms", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
