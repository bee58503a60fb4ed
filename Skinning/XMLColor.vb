''' <summary>
''' Stores a colour as separate alpha, red, green and blue integers, which XML serialization writes
''' as attributes. FromColor or the Color constructor fills them, and ToColor rebuilds a Color.
''' </summary>
<Serializable()> Public Class XMLColor
    Private myRed As Integer
    Private myGreen As Integer
    Private myBlue As Integer
    Private myAlpha As Integer
    <System.Xml.Serialization.XmlAttribute()> Property Red() As Integer
        Get
            Return myRed
        End Get
        Set(ByVal Value As Integer)
            myRed = Value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttribute()> Property Blue() As Integer
        Get
            Return myBlue
        End Get
        Set(ByVal Value As Integer)
            myBlue = Value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttribute()> Property Green() As Integer
        Get
            Return myGreen
        End Get
        Set(ByVal Value As Integer)
            myGreen = Value
        End Set
    End Property
    <System.Xml.Serialization.XmlAttribute()> Property Alpha() As Integer
        Get
            Return myAlpha
        End Get
        Set(ByVal Value As Integer)
            myAlpha = Value
        End Set
    End Property
    Function ToColor() As Color
        ' The setters accept any integer, but FromArgb throws ArgumentException if a channel is
        ' outside 0 to 255. A Red of 300, for example, fails here.
        Return Color.FromArgb(myAlpha, myRed, myGreen, myBlue)
    End Function
    Sub FromColor(ByVal basecolor As Color)
        myAlpha = basecolor.A
        myRed = basecolor.R
        myGreen = basecolor.G
        myBlue = basecolor.B

    End Sub
    Sub New(ByVal basecolor As Color)
        myAlpha = basecolor.A
        myRed = basecolor.R
        myGreen = basecolor.G
        myBlue = basecolor.B
    End Sub
    ''' <summary>
    ''' With no arguments all four channels are 0, which ToColor turns into fully transparent black.
    ''' </summary>
    Sub New()
        myAlpha = 0
        myRed = 0
        myGreen = 0
        myBlue = 0
    End Sub
End Class
