' Displays contacts in a list view with last name, first name, city and home phone columns, each
' row holding its Contact. The constructor fills the field combo with SearchField names and
' installs a column sorter that header clicks retarget. The search button selects rows whose
' chosen property equals the entered text. The Remove menu takes selected rows out of the list and
' raises Removing with their contacts, and colour changes are pushed to the child controls.
Imports System.ComponentModel

Public Class ContactViewer
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Using the enum's names lets the combo text parse straight back to a SearchField in the
        ' search handler.
        cbofield.DataSource = System.Enum.GetNames(GetType(ContactCollection.SearchField))
        lstContacts.ListViewItemSorter = mysorter

    End Sub

    ''' <summary>
    ''' Field initializers run before the constructor body, so the sorter already exists when it is
    ''' installed; it starts on the first column.
    ''' </summary>
    Dim mysorter As New ColumnSorter(0)


#Region " Helper Classes "
    Public Class ContactViewerEventArgs : Inherits System.EventArgs
        Private mycontacts As New ContactCollection
        Public ReadOnly Property Contacts() As ContactCollection
            Get
                Return mycontacts
            End Get
        End Property

        Public Sub New(ByVal ncontacts As ContactCollection)
            mycontacts = ncontacts
        End Sub

    End Class

    Public Class ContactListviewItem : Inherits ListViewItem
        Private mycontact As Contact
        Public Property Contact() As Contact
            Get
                Return mycontact
            End Get
            Set(ByVal Value As Contact)
                mycontact = Value
            End Set
        End Property

        Public Sub New(ByVal items() As String)
            MyBase.New(items)
        End Sub

        Public Sub New(ByVal c As Contact)
            MyBase.New(New String() {c.LastName, c.FirstName, c.City, c.HomePhone})
            mycontact = c
        End Sub

    End Class

#End Region

#Region " Helper Delegates "
    Public Delegate Sub RemovingEventHandler(ByVal sender As Object, ByVal e As ContactViewerEventArgs)
#End Region

#Region " Events "
    Public Event Removing As RemovingEventHandler
    Public ReadOnly Property ListView() As System.Windows.Forms.ListView
        Get
            Return lstContacts
        End Get
    End Property

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Searching requires both a field and some criteria text.
        If cbofield.Text = "" Or txtinfo.Text = "" Then Exit Sub
        Dim item As ContactListviewItem
        Dim field As ContactCollection.SearchField = CType(System.Enum.Parse(GetType(ContactCollection.SearchField), cbofield.Text), ContactCollection.SearchField)
        Dim criteria As String = txtinfo.Text
        ' Each row is cast to ContactListviewItem, which holds for every row added through
        ' AddContact.
        For Each item In lstContacts.Items
            ' Reads by reflection the property named like the enum member, so each SearchField
            ' name must match a Contact property. The whole value is compared case-insensitively,
            ' e.g. City with "oslo" matches "Oslo". Matches are added to the selection without
            ' clearing earlier ones.
            If CStr(item.Contact.GetType.GetProperty(field.ToString).GetValue(item.Contact, Nothing)).ToUpper = criteria.ToUpper Then
                item.Selected = True
                item.EnsureVisible()
            End If
        Next
    End Sub

    Private Sub lstContacts_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstContacts.ColumnClick
        ' Retargets the shared sorter and re-sorts; the list view consults the sorter for each
        ' comparison.
        mysorter.Column = e.Column
        lstContacts.Sort()
    End Sub

#End Region

    Public Sub AddContact(ByVal c As Contact)
        ' Builds the same row as the Contact constructor of ContactListviewItem.
        Dim h As New ContactListviewItem(New String() {c.LastName, c.FirstName, c.City, c.HomePhone})
        h.Contact = c
        lstContacts.Items.Add(h)
    End Sub

    Public Sub AddContacts(ByVal c As ContactCollection)
        Dim h As Contact
        For Each h In c
            AddContact(h)
        Next
    End Sub

    Public Sub Clear()
        lstContacts.Items.Clear()
    End Sub


    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        ' SelectedItems is never Nothing, so Removing is raised even when nothing is selected,
        ' with an empty collection.
        If lstContacts.SelectedItems Is Nothing = False Then

            Dim cc As New ContactCollection

            For Each h As ContactListviewItem In lstContacts.SelectedItems
                lstContacts.Items.Remove(h)
                ' Contacts are collected as their rows are removed, and Removing fires afterwards,
                ' so handlers see a list that no longer shows them.
                cc.Add(h.Contact)
            Next
            RaiseEvent Removing(Me, New ContactViewerEventArgs(cc))
        End If
    End Sub

    Private Sub ContactViewer_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged
        Dim c As Control
        ' Only direct child controls are updated.
        For Each c In Me.Controls
            c.ForeColor = Me.ForeColor
        Next
    End Sub

    Private Sub ContactViewer_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Dim c As Control
        For Each c In Me.Controls
            c.BackColor = Me.BackColor
        Next
    End Sub

    Private Sub lstContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstContacts.SelectedIndexChanged

    End Sub
End Class
