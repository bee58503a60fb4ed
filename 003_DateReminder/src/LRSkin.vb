Imports Skinning
Imports Life_Runner
Imports System.IO
Imports System.Drawing

Public Class LRSkin
Inherits Skinning.Skin

    Private myfiles As DirectoryInfo
    Private myTitleBar As SkinnedTitleBar
    Private mymenu As SkinnedMenu

    Public Sub New(ByVal files As DirectoryInfo, ByVal container As Form)
        myfiles = files

        myTitleBar = New SkinnedTitleBar(myfiles.ToString & "\TitleBar.bmp")
        myTitleBar.CloseButton.SkinImage = Bitmap.FromFile(myfiles.ToString & "\close.bmp")
        myTitleBar.MinimizeButton.SkinImage = Bitmap.FromFile(myfiles.ToString & "\minimize.bmp")
        myTitleBar.MaximizeButton.SkinImage = Bitmap.FromFile(myfiles.ToString & "\maximize.bmp")

        mymenu = New SkinnedMenu(container, myfiles.ToString & "\MenuBar.bmp")

        CType(Me, ISkinnibleCollection).Add(myTitleBar)
    End Sub

    Public Property SkinDirectory() As DirectoryInfo
        Get
            Return myfiles
        End Get
        Set(ByVal varSkinDirectory As DirectoryInfo)
            Try
                Dim o As New Life_Runner.LROptions.SkinConfig
                o.GetOptions()
                o.Serialize(myfiles.ToString & "\SkinConfig.xml")

                myfiles = varSkinDirectory
                myTitleBar.SkinImage = Image.FromFile(myfiles.ToString & "\TitleBar.bmp")
                myTitleBar.CloseButton.SkinImage = Bitmap.FromFile(myfiles.ToString & "\close.bmp")
                myTitleBar.MinimizeButton.SkinImage = Bitmap.FromFile(myfiles.ToString & "\minimize.bmp")
                myTitleBar.MaximizeButton.SkinImage = Bitmap.FromFile(myfiles.ToString & "\maximize.bmp")
                mymenu.SkinImage = Image.FromFile(myfiles.ToString & "\MenuBar.bmp")

                Dim d As New LROptions.SkinConfig
                d.Deserialize(myfiles.ToString & "\SkinConfig.xml")
                d.SetOptions()
            Catch
            End Try


        End Set
    End Property

    Public ReadOnly Property Menu() As SkinnedMenu
        Get
            Return mymenu
        End Get
    End Property

    Public ReadOnly Property TitleBar() As SkinnedTitleBar
        Get
            Return myTitleBar
        End Get
    End Property

End Class
