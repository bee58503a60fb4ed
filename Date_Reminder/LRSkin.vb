Imports Skinning
Imports Life_Runner
Imports System.IO
Imports System.Drawing

Public Class LRSkin
Inherits Skinning.Skin

    ''' <summary>
    ''' Current skin folder; every bitmap path and the SkinConfig.xml path are built from it.
    ''' </summary>
    Private myfiles As DirectoryInfo
    Private myTitleBar As SkinnedTitleBar
    Private mymenu As SkinnedMenu
    ''' <summary>
    ''' Starts False and turns True on the first SkinDirectory set, which decides which folder
    ''' receives the outgoing options.
    ''' </summary>
    Private started As Boolean

    ''' <summary>
    ''' Bitmap.FromFile throws if any of the four title bar images is missing. The constructor then
    ''' fails, and no skin exists.
    ''' </summary>
    Public Sub New(ByVal files As DirectoryInfo, ByVal container As Form)
        myfiles = files

        myTitleBar = New SkinnedTitleBar(IO.Path.Combine(myfiles.FullName, "TitleBar.bmp"))
        myTitleBar.CloseButton.SkinImage = Bitmap.FromFile(IO.Path.Combine(myfiles.FullName, "close.bmp"))
        myTitleBar.MinimizeButton.SkinImage = Bitmap.FromFile(IO.Path.Combine(myfiles.FullName, "minimize.bmp"))
        myTitleBar.MaximizeButton.SkinImage = Bitmap.FromFile(IO.Path.Combine(myfiles.FullName, "maximize.bmp"))

        ' The menu is tied to container here. It is not added to the skin's collection, so callers
        ' reach it through Menu.
        mymenu = New SkinnedMenu(container, IO.Path.Combine(myfiles.FullName, "MenuBar.bmp"))

        ' Only the title bar goes through ISkinnibleCollection.
        CType(Me, ISkinnibleCollection).Add(myTitleBar)
    End Sub

    Public Property SkinDirectory() As DirectoryInfo
        Get
            Return myfiles
        End Get
        Set(ByVal varSkinDirectory As DirectoryInfo)
            ' The steps run in order: save the outgoing options, switch the folder, reload the
            ' five images, then load and apply the new folder's SkinConfig.xml. If any step
            ' throws, the remaining steps are skipped and no error reaches the caller.
            Try
                Dim oldconfig As New Life_Runner.LROptions.SkinConfig
                oldconfig.GetOptions()
                ' The first change applies the saved startup skin: the options in use are that skin's own.
                oldconfig.Serialize(If(started, myfiles, varSkinDirectory).ToString & "\SkinConfig.xml")
                ' After the first set, options are saved to the folder being left. Example:
                ' startup skin A, first set to A saves into A; a later set to B also saves into A,
                ' then reads B's file.
                started = True

                myfiles = varSkinDirectory
                myTitleBar.SkinImage = Image.FromFile(IO.Path.Combine(myfiles.FullName, "TitleBar.bmp"))
                myTitleBar.CloseButton.SkinImage = Bitmap.FromFile(IO.Path.Combine(myfiles.FullName, "close.bmp"))
                myTitleBar.MinimizeButton.SkinImage = Bitmap.FromFile(IO.Path.Combine(myfiles.FullName, "minimize.bmp"))
                myTitleBar.MaximizeButton.SkinImage = Bitmap.FromFile(IO.Path.Combine(myfiles.FullName, "maximize.bmp"))
                mymenu.SkinImage = Image.FromFile(IO.Path.Combine(myfiles.FullName, "MenuBar.bmp"))

                ' The new skin's settings are applied only after its images have loaded.
                Dim newconfig As New LROptions.SkinConfig
                newconfig.Deserialize(myfiles.ToString & "\SkinConfig.xml")
                newconfig.SetOptions()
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
