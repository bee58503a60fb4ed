' Serializable snapshot of eleven Options settings: the skin colours and background image, plus
' startup skin, startup view, idle seconds and form skinning. SetStruct fills the fields from
' Options and GetStruct writes them back, so the method names read from the struct's side.
Imports System.Drawing

Namespace LROptions
<Serializable()> Friend Structure OptionStruct
    Public backgroundcolor As Color
    Public highlightcolor As Color
    Public textcolor As Color
    Public bordercolor As Color
    Public numbercolor As Color
    Public bimagepath As String
    Public highlightextcolor As Color
    Public StartupSkin As String
    Public StartupView As String
    Public IdleSeconds As Integer
    Public skinform As Boolean

    ''' <summary>
    ''' Copies Options into this struct; because it is a value type, only the variable it is called
    ''' on gets filled, not any copy of it.
    ''' </summary>
    Public Sub SetStruct()
        backgroundcolor = Options.BackgroundColor
        bimagepath = Options.BackgroundImagePath
        bordercolor = Options.BorderColor
        highlightcolor = Options.HighlightColor
        highlightextcolor = Options.HighlightTextColor
        numbercolor = Options.NumberColor
        textcolor = Options.TextColor
        StartupSkin = Options.StartupSkin
        StartupView = Options.StartupView
        IdleSeconds = Options.IdleSeconds
        skinform = Options.SkinForm
    End Sub

    ''' <summary>
    ''' Writes every field back to Options, overwriting the current settings.
    ''' </summary>
    Public Sub GetStruct()
        Options.BackgroundColor = backgroundcolor
        Options.BackgroundImagePath = bimagepath
        Options.BorderColor = bordercolor
        Options.HighlightColor = highlightcolor
        Options.HighlightTextColor = highlightextcolor
        Options.NumberColor = numbercolor
        Options.TextColor = textcolor
        Options.StartupSkin = StartupSkin
        Options.StartupView = StartupView
        Options.IdleSeconds = IdleSeconds
        Options.SkinForm = skinform
    End Sub

End Structure

End Namespace
