' Lets Windows Forms controls share a color scheme and draw bitmap-based button states. SkinInfo
' and each control that implements ISkinnable carry five colors; a Skin is itself ISkinnable and
' also a collection of them, so setting a color on a Skin writes it to every member, and member
' Skins pass it on to their own members. SkinnedButton keeps the bitmap loaded by SkinBase and, on
' each mouse event, cuts out one of three side-by-side frames and stretches it into
' BackgroundImage. SkinnedControl creates its own Skin and adds itself to it, so colors set
' through SkinBase reach the control.
#Region " Namespace Imports "
Imports System.Xml.Serialization
Imports System.IO
#End Region
#Region " Skin Base "
''' <summary>
''' Holds the five colors with no side effects. Being a value type, it is boxed when added to a
''' Skin, so a Skin setter changes the boxed copy in the list, not a variable the caller still
''' holds.
''' </summary>
<Serializable()> Public Structure SkinInfo
    Implements ISkinnable
#Region " BackColor "
    Private mybackcolor As Color
    Public Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
        Get
            Return mybackcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mybackcolor = Value
        End Set
    End Property
#End Region
#Region " BorderColor "
    Private mybordercolor As Color
    Public Property BorderColor() As System.Drawing.Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mybordercolor = Value
        End Set
    End Property
#End Region
#Region " Forecolor "
    Private myforecolor As Color
    Public Property ForeColor() As System.Drawing.Color Implements ISkinnable.ForeColor
        Get
            Return myforecolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myforecolor = Value
        End Set
    End Property
#End Region
#Region " HighLightColor "
    Private myhighlightcolor
    Public Property HighLightColor() As System.Drawing.Color Implements ISkinnable.HighLightColor
        Get
            Return myhighlightcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlightcolor = Value
        End Set
    End Property
#End Region
#Region " HighlightTextColor "
    Private myhtextcolor As Color
    Public Property HighlightTextColor() As System.Drawing.Color Implements ISkinnable.HighlightTextColor
        Get
            Return myhtextcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhtextcolor = Value
        End Set
    End Property
#End Region
End Structure
''' <summary>
''' Typed wrapper over CollectionBase: Add returns the new index, Remove throws ArgumentException
''' when the item is not in the list, and Item throws ArgumentOutOfRangeException for a bad index.
''' </summary>
Public Class ISkinnibleCollection
    Inherits CollectionBase
    Public Function Add(ByVal I As ISkinnable) As Integer
        Return List.Add(I)
    End Function
    Public Sub Remove(ByVal I As ISkinnable)
        List.Remove(I)
    End Sub
    Public Default ReadOnly Property Item(ByVal Index As Integer) As ISkinnable
        Get
            Return CType(MyBase.List(Index), ISkinnable)
        End Get
    End Property
End Class
''' <summary>
''' Base for controls drawn from one bitmap, which derived classes expose through SkinImage.
''' </summary>
Public MustInherit Class SkinBase : Inherits Control
    Protected myfile As Bitmap
    Public MustOverride Property SkinImage() As Bitmap
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Bitmap constructor throws if the path is missing or is not an image. ResizeRedraw is
    ''' switched on only here, not when the parameterless constructor is used.
    ''' </summary>
    Sub New(ByVal SkinFile As String)
        Me.New()
        myfile = New Bitmap(SkinFile)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub
End Class
''' <summary>
''' A color scheme that is also a list of the items it colors; Skins can nest, forming a tree that
''' GetSkinTree can display.
''' </summary>
Public Class Skin : Inherits ISkinnibleCollection
    Implements ISkinnable
    Sub New()
    End Sub
    ''' <summary>
    ''' Items are copied with the one-argument Add, so they keep their own colors until a color is
    ''' next set on this Skin. Passing Nothing throws in the For Each.
    ''' </summary>
    Sub New(ByVal Items() As ISkinnable)
        Me.New()
        For Each i As ISkinnable In Items
            Me.Add(i)
        Next
    End Sub
    Sub New(ByVal Items As ISkinnibleCollection)
        Me.New()
        For Each i As ISkinnable In Items
            Me.Add(i)
        Next
    End Sub
    ''' <summary>
    ''' With setProperties True, the item receives this Skin's five current colors before it joins
    ''' the list; with False it is added as is. Either way the new index comes back.
    ''' </summary>
    Public Overloads Function Add(ByVal i As ISkinnable, ByVal setProperties As Boolean)
        If setProperties Then
            i.BackColor = Me.BackColor
            i.ForeColor = Me.ForeColor
            i.HighLightColor = Me.HighLightColor
            i.BorderColor = Me.BorderColor
            i.HighlightTextColor = Me.HighlightTextColor
        End If
        Return MyBase.Add(i)
    End Function
#Region " BackColor "
    Private mybackcolor As Color
    ''' <summary>
    ''' Stores the color, then writes it to each member in list order; a member that is a Skin
    ''' repeats this for its own members, so one assignment reaches the whole tree. On an empty list
    ''' only the field changes.
    ''' </summary>
    Public Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
        Get
            Return mybackcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mybackcolor = Value
            Dim i As ISkinnable
            For Each i In Me.List
                i.BackColor = Me.mybackcolor
            Next
        End Set
    End Property
#End Region
#Region " BorderColor "
    Private mybordercolor As Color
    ''' <summary>
    ''' Cascades to every member in the same way as BackColor.
    ''' </summary>
    Public Property BorderColor() As System.Drawing.Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mybordercolor = Value
            Dim i As ISkinnable
            For Each i In Me.List
                i.BorderColor = Me.mybordercolor
            Next
        End Set
    End Property
#End Region
#Region " Foreground Color"
    Private myforecolor As Color
    ''' <summary>
    ''' Cascades to every member in the same way as BackColor.
    ''' </summary>
    Public Property ForeColor() As System.Drawing.Color Implements ISkinnable.ForeColor
        Get
            Return myforecolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myforecolor = Value
            Dim i As ISkinnable
            For Each i In Me.List
                i.ForeColor = Me.myforecolor
            Next
        End Set
    End Property
#End Region
#Region " High Light Color "
    Private myhighlightcolor As Color
    ''' <summary>
    ''' Cascades to every member in the same way as BackColor.
    ''' </summary>
    Public Property HighLightColor() As System.Drawing.Color Implements ISkinnable.HighLightColor
        Get
            Return myhighlightcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlightcolor = Value
            Dim i As ISkinnable
            For Each i In Me.List
                i.HighLightColor = Me.myhighlightcolor
            Next
        End Set
    End Property
#End Region

#Region " Highlight Text Color "
    Private myhighlighttextcolor As Color
    ''' <summary>
    ''' Cascades to every member in the same way as BackColor.
    ''' </summary>
    Public Property HighlightTextColor() As System.Drawing.Color Implements ISkinnable.HighlightTextColor
        Get
            Return myhighlighttextcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlighttextcolor = Value
            Dim i As ISkinnable
            For Each i In Me.List
                i.HighlightTextColor = Me.myhighlighttextcolor
            Next
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Builds one TreeNode per collection, with a child per member: members that are collections
    ''' recurse, all others become leaves named by Getname.
    ''' </summary>
    Public Shared Function GetSkinTree(ByVal s As ISkinnibleCollection) As TreeNode
        ' s must also implement ISkinnable; a plain ISkinnibleCollection fails this cast with
        ' InvalidCastException, which reaches the caller at the top level.
        Dim tn As New TreeNode(Getname(CType(s, ISkinnable)))
        Dim item As ISkinnable
        For Each item In s
            Try
                ' A member that is not a collection fails the CType, and the handler turns it into
                ' a leaf. Any exception thrown deeper in the recursion is also caught here, so
                ' that whole subtree collapses to one leaf.
                tn.Nodes.Add(GetSkinTree(CType(item, ISkinnibleCollection)))
            Catch ex As Exception
                tn.Nodes.Add(Getname(item))
            End Try
        Next
        Return tn
    End Function
    ''' <summary>
    ''' For a Control, returns the type name plus its Text, such as "Namespace.Type - OK"; anything
    ''' else fails the cast and gets just its type name.
    ''' </summary>
    Private Shared Function Getname(ByVal s As ISkinnable) As String
        Try
            Dim ctl As Control = CType(s, Control)
            Return ctl.GetType().ToString & " - " & ctl.Text
        Catch ex As Exception
            Return s.GetType.ToString()
        End Try
    End Function
End Class
#End Region
#Region " SkinnedButton "
Public Class SkinnedButton
    Inherits SkinBase
    ''' <summary>
    ''' The order matches the frame order in the skin bitmap: Normal is left, Hover is middle, Click
    ''' is right.
    ''' </summary>
    Enum ClickState
        Normal
        Hover
        Click
    End Enum
    Private myclick As ClickState = ClickState.Normal
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Registering with the container makes the container dispose this button along with itself.
    ''' </summary>
    Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub
    Sub New()
        InitializeComponent()
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#Region " Skin File"
    ''' <summary>
    ''' This path skips InitializeComponent, so components stays Nothing, which is why Dispose
    ''' checks it first.
    ''' </summary>
    Sub New(ByVal skinfile As String)
        MyBase.New(skinfile)
    End Sub
    Public Overrides Property SkinImage() As System.Drawing.Bitmap
        Get
            Return myfile
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            ' Assigning a bitmap redraws the current frame at once; assigning Nothing leaves the
            ' previous BackgroundImage in place.
            myfile = Value
            If myfile IsNot Nothing Then BackgroundImage = New Bitmap(getPic, Me.Size)
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Splits the skin bitmap into three equal-width frames and copies the one for the current
    ''' state. For a 300×40 bitmap, x is 100, and Hover copies columns 100 to 199. CInt rounds, so a
    ''' width of 301 gives 100; a width of 1 gives 0, and the Bitmap constructor then throws.
    ''' </summary>
    Public Function getPic() As Bitmap
        If myfile Is Nothing Then Return Nothing
        Dim x As Integer = CInt(myfile.Width / 3)
        Dim b As New Bitmap(x, myfile.Height)
        Dim g As Graphics = Graphics.FromImage(b)
        Select Case myclick
            Case ClickState.Normal
                g.DrawImage(myfile, 0, 0, New Rectangle(0, 0, x, myfile.Height), GraphicsUnit.Pixel)
            Case ClickState.Hover
                g.DrawImage(myfile, 0, 0, New Rectangle(x, 0, x, myfile.Height), GraphicsUnit.Pixel)
            Case ClickState.Click
                g.DrawImage(myfile, 0, 0, New Rectangle(x * 2, 0, x, myfile.Height), GraphicsUnit.Pixel)
        End Select
        g.Dispose()
        ' Opaque magenta pixels become transparent, so the frame can show irregular shapes.
        b.MakeTransparent(Color.FromArgb(255, 255, 0, 255))
        Return b
    End Function
    ''' <summary>
    ''' Each mouse handler sets the state, then rebuilds BackgroundImage from getPic, stretched to
    ''' the control's current Size.
    ''' </summary>
    Private Sub SkinnedButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        myclick = ClickState.Hover
        If myfile IsNot Nothing Then BackgroundImage = New Bitmap(getPic, Me.Size)
    End Sub
    Private Sub SkinnedButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        myclick = ClickState.Normal
        If myfile IsNot Nothing Then BackgroundImage = New Bitmap(getPic, Me.Size)
    End Sub
    Private Sub SkinnedButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        myclick = ClickState.Click
        If myfile IsNot Nothing Then BackgroundImage = New Bitmap(getPic, Me.Size)
    End Sub
    Private Sub SkinnedButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' Releasing goes back to Hover, not Normal, because the pointer is still over the button.
        myclick = ClickState.Hover
        If myfile IsNot Nothing Then BackgroundImage = New Bitmap(getPic, Me.Size)
    End Sub

End Class

''' <summary>
''' Fills the dirty area with a color built from the four public fields. All default to 0, which
''' gives fully transparent black.
''' </summary>
Friend Class testc
    Inherits Control
    Public alpha, red, green, blue As Integer
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Color.FromArgb throws ArgumentException if any field is outside 0 to 255.
        Using b As New SolidBrush(Color.FromArgb(alpha, red, green, blue))
            e.Graphics.FillRectangle(b, e.ClipRectangle)
        End Using
    End Sub
End Class

#End Region
#Region " SkinnedButtonCollection "
''' <summary>
''' Typed list of SkinnedButton with the same CollectionBase behavior as ISkinnibleCollection.
''' </summary>
Public Class SkinnedButtonCollection : Inherits CollectionBase
    Public Function Add(ByVal but As SkinnedButton) As Integer
        Return List.Add(but)
    End Function
    Public Sub Remove(ByVal but As SkinnedButton)
        List.Remove(but)
    End Sub
    Public Default ReadOnly Property Item(ByVal Index As Integer) As SkinnedButton
        Get
            Return CType(MyBase.List(Index), SkinnedButton)
        End Get
    End Property
End Class
#End Region
#Region " Context Menu "
Public Class SkinnedContextMenu
    Inherits SkinnedMenuList
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Opens at the cursor, or above it when the menu would pass the bottom of the primary screen's
    ''' working area. With a working-area height of 1040, Height 200 and cursor Y 900, 900 is
    ''' greater than 840, so the menu's Y becomes 700.
    ''' </summary>
    Public Overloads Sub Show()
        If Control.MousePosition.Y > Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Height Then
            Location = New Point(Control.MousePosition.X, Control.MousePosition.Y - Height)
        Else : Location = Control.MousePosition
        End If
        Me.TopMost = True
        Me.TopMenu = True
        MyBase.Show()
    End Sub
    ''' <summary>
    ''' Uses the given point as is, with no flip near the screen edge, and does not set TopMenu.
    ''' </summary>
    Public Overloads Sub Show(ByVal ScreenPosition As Point)
        Me.Location = ScreenPosition
        Me.TopMost = True
        MyBase.Show()
    End Sub
    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.Text = "SkinnedContextMenu"
    End Sub

End Class
#End Region

#Region " Skinned Item "
''' <summary>
''' A plain Control that exposes its colors and background image through ISkinnedItem and owns a
''' private Skin.
''' </summary>
Public Class SkinnedControl
    Inherits Control
    Implements ISkinnedItem
    Private components As System.ComponentModel.IContainer
    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Field initializers run before this constructor body, so myskin already exists. Adding Me
        ' means colors set through SkinBase flow to this control.
        myskin.Add(Me)
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub

    ''' <summary>
    ''' BackColor and ForeColor use Control's own properties, so cascaded values change how the
    ''' control paints.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color Implements ISkinnable.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.BackColor = Value
        End Set
    End Property
    ''' <summary>
    ''' BorderColor and the two highlight colors are kept only in fields and returned by their
    ''' getters.
    ''' </summary>
    Public Property BorderColor() As System.Drawing.Color Implements ISkinnable.BorderColor
        Get
            Return mybordercolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mybordercolor = Value
        End Set
    End Property
    Public Overrides Property ForeColor() As System.Drawing.Color Implements ISkinnable.ForeColor
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.ForeColor = Value
        End Set
    End Property
    Public Property HighLightColor() As System.Drawing.Color Implements ISkinnable.HighLightColor
        Get
            Return myhighlightcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlightcolor = Value
        End Set
    End Property
    Public Property HighlightTextColor() As System.Drawing.Color Implements ISkinnable.HighlightTextColor
        Get
            Return myhighlighttextcolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myhighlighttextcolor = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the Skin made for this instance; setting its colors updates this control.
    ''' </summary>
    Public ReadOnly Property SkinBase() As Skin Implements ISkinnedItem.SkinBase
        Get
            Return myskin
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes Control.BackgroundImage directly.
    ''' </summary>
    Public Property SkinImage() As System.Drawing.Image Implements ISkinnedItem.SkinImage
        Get
            Return BackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            BackgroundImage = Value
        End Set
    End Property
    Public Property SkinImageFileName() As String Implements ISkinnedItem.SkinImageFileName
        Get
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Private mybordercolor As Color
    Private myhighlightcolor As Color
    Private myhighlighttextcolor As Color
    Private myskin As New Skin
End Class
#End Region
