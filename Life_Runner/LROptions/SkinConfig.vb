' Carries five skin colours and a background image path between the shared Options and an XML skin
' file. GetOptions and SetOptions copy to and from Options, while Serialize and Deserialize go
' through the nested XMLList, whose colours are XMLColor objects. To apply a file, call
' Deserialize and then SetOptions; to save the current skin, call GetOptions and then Serialize.
Imports System.Drawing
Imports System.Xml.Serialization
Imports System.IO
Imports Skinning

Namespace LROptions

<Serializable()> Public Class SkinConfig
    Public Backgroundcolor As Color
    Public Highlightcolor As Color
    Public Textcolor As Color
    Public Bordercolor As Color
    Public BackgroundImagePath As String
    Public HighlightTextcolor As Color

    Public Sub GetOptions()
        Backgroundcolor = Options.BackgroundColor
        BackgroundImagePath = Options.BackgroundImagePath
        Bordercolor = Options.BorderColor
        Highlightcolor = Options.HighlightColor
        HighlightTextcolor = Options.HighlightTextColor
        Textcolor = Options.TextColor
    End Sub

    Public Sub New()

    End Sub

    Public Sub SetOptions()
        With Me
            Options.BackgroundColor = .Backgroundcolor
            Options.BackgroundImagePath = .BackgroundImagePath
            Options.BorderColor = .Bordercolor
            Options.HighlightColor = .Highlightcolor
            Options.HighlightTextColor = .HighlightTextcolor
            Options.TextColor = .Textcolor
        End With
    End Sub

    ''' <summary>
    ''' XML shape of a skin file, with root element LRSkinInfo; the XmlElement names, not the field
    ''' names, fix the format that existing files must match.
    ''' </summary>
    <Serializable(), XmlRoot("LRSkinInfo")> Public Class XMLList
        <XmlElement("BackgroundColor")> Public backgroundcolor As New XMLColor
        <XmlElement("HighlightColor")> Public highlightcolor As New XMLColor
        <XmlElement("ForeColor")> Public textcolor As New XMLColor
        <XmlElement("BorderColor")> Public bordercolor As New XMLColor
        <XmlElement("BackImagePath")> Public bimagepath As String
        <XmlElement("HighlightTextColor")> Public highlightextcolor As New XMLColor

        ''' <summary>
        ''' Copies from the given SkinConfig into this list; GetInfo does the reverse.
        ''' </summary>
        Public Sub SetInfo(ByVal s As SkinConfig)
            With s
                backgroundcolor.FromColor(.Backgroundcolor)
                bimagepath = .BackgroundImagePath
                bordercolor.FromColor(.Bordercolor)
                highlightcolor.FromColor(.Highlightcolor)
                highlightextcolor.FromColor(.HighlightTextcolor)
                textcolor.FromColor(.Textcolor)
            End With
        End Sub

        Public Sub GetInfo(ByVal s As SkinConfig)
            With Me
                s.Backgroundcolor = .backgroundcolor.ToColor
                s.BackgroundImagePath = .bimagepath
                s.Bordercolor = .bordercolor.ToColor
                s.Highlightcolor = .highlightcolor.ToColor
                s.HighlightTextcolor = .highlightextcolor.ToColor
                s.Textcolor = .textcolor.ToColor
            End With
        End Sub

    End Class

    Public Sub Serialize(ByVal path As String)
        Dim l As New XMLList
        l.SetInfo(Me)

        Dim x As New XmlSerializer(GetType(XMLList))
        ' FileMode.Create replaces any existing file at path.
        Dim fs As New FileStream(path, FileMode.Create)
        x.Serialize(fs, l)
        fs.Close()
    End Sub

    Public Sub Deserialize(ByVal path As String)
        Dim l As New XMLList
        Dim x As New XmlSerializer(GetType(XMLList))
        ' FileMode.Open throws if the file is missing, and a root element other than LRSkinInfo
        ' makes Deserialize throw; both reach the caller and leave this instance unchanged.
        Dim fs As New FileStream(path, FileMode.Open)
        l = x.Deserialize(fs)
        fs.Close()
        l.GetInfo(Me)
    End Sub

End Class

End Namespace
