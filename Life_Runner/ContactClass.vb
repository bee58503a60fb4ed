' Defines a serializable contact record, a typed list of contacts with whole-value search that
' ignores case, and shared helpers that write and read that list as XML files. Contact keeps each
' field as a plain string and builds its display name and address blocks from them on request. The
' file helpers catch and trace every failure. A failed load is seen by the caller only as a
' Nothing result, and a failed save is not reported to the caller.
Imports System.IO

<Serializable()> _
Public Class Contact
    Implements IContact
    Private myfirstname As String
    Private mylastname As String
    Private mytitle As String
    Private myaddress As String
    Private myhomephone As String
    Private myworkphone As String
    Private mycellphone As String
    Private mynote As String
    Private myemail As String
    Private myemail2 As String
    Private mycity As String
    Private mystate As String
    Private myzip As String

    Public Property Address() As String Implements IContact.Address
        Get
            Return myaddress
        End Get
        Set(ByVal Value As String)
            myaddress = Value
        End Set
    End Property
    Public Property FirstName() As String Implements IContact.FirstName
        Get
            Return myfirstname
        End Get
        Set(ByVal Value As String)
            myfirstname = Value
        End Set
    End Property
    Public Property HomePhone() As String Implements IContact.HomePhone
        Get
            Return myhomephone
        End Get
        Set(ByVal Value As String)
            myhomephone = Value
        End Set
    End Property
    Public Property LastName() As String Implements IContact.LastName
        Get
            Return mylastname
        End Get
        Set(ByVal Value As String)
            mylastname = Value
        End Set
    End Property
    Public Property MobilePhone() As String Implements IContact.MobilePhone
        Get
            Return mycellphone
        End Get
        Set(ByVal Value As String)
            mycellphone = Value
        End Set
    End Property
    Public Property Note() As String Implements IContact.Note
        Get
            Return mynote
        End Get
        Set(ByVal Value As String)
            mynote = Value
        End Set
    End Property
    Public Property Title() As String Implements IContact.Title
        Get
            Return mytitle
        End Get
        Set(ByVal Value As String)
            mytitle = Value
        End Set
    End Property
    Public Property WorkPhone() As String Implements IContact.WorkPhone
        Get
            Return myworkphone
        End Get
        Set(ByVal Value As String)
            myworkphone = Value
        End Set
    End Property
    Public Property PrimaryEmailAddress() As String Implements IContact.PrimaryEmailAddress
        Get
            Return myemail
        End Get
        Set(ByVal Value As String)
            myemail = Value
        End Set
    End Property
    Public Property City() As String Implements IContact.City
        Get
            Return mycity
        End Get
        Set(ByVal Value As String)
            mycity = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed as Object for the interface but stored as a String; CType throws for values that don't
    ''' convert to String.
    ''' </summary>
    Public Property SecondaryEmailAddress() As Object Implements IContact.SecondaryEmailAddress
        Get
            Return myemail2
        End Get
        Set(ByVal Value As Object)
            myemail2 = CType(Value, String)
        End Set
    End Property
    Public Property State() As String Implements IContact.State
        Get
            Return mystate
        End Get
        Set(ByVal Value As String)
            mystate = Value
        End Set
    End Property
    Public Property ZIP() As String Implements IContact.ZIP
        Get
            Return myzip
        End Get
        Set(ByVal Value As String)
            myzip = Value

        End Set
    End Property

    ''' <summary>
    ''' Joins with one space, so a contact with only a last name gives a name that starts with a
    ''' space.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return myfirstname & " " & mylastname
        End Get
    End Property
    ''' <summary>
    ''' Two lines: the street, then "City, State ZIP"; unset parts add nothing, but their separators
    ''' still appear.
    ''' </summary>
    Public ReadOnly Property FullAddress() As String
        Get
            Dim tsb As New Text.StringBuilder
            tsb.Append(myaddress)
            tsb.Append(vbCrLf)
            tsb.Append(mycity)
            tsb.Append(", ")
            tsb.Append(mystate)
            tsb.Append(" ")
            tsb.Append(ZIP)
            Return tsb.ToString

        End Get
    End Property
    ''' <summary>
    ''' Puts the name line above FullAddress, giving three lines in all.
    ''' </summary>
    Public ReadOnly Property MailingAddress() As String
        Get
            Dim tsb As New Text.StringBuilder
            tsb.Append(Name)
            tsb.Append(vbCrLf)
            tsb.Append(FullAddress)
            Return tsb.ToString

        End Get
    End Property
End Class

Public Class ContactComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

    End Function

End Class

<Serializable()> _
Public Class ContactCollection
    Inherits CollectionBase
    ''' <summary>
    ''' Returns the index at which the contact was stored.
    ''' </summary>
    Public Function Add(ByVal item As Contact) As Integer
        Return MyBase.List.Add(item)
    End Function
    ''' <summary>
    ''' Contact has no Equals of its own here, so the entry removed is the one holding this very
    ''' object.
    ''' </summary>
    Public Sub Remove(ByVal item As Contact)
        MyBase.List.Remove(item)
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As Contact
        Get
            Return CType(MyBase.List.Item(index), Contact)
        End Get
    End Property
    ''' <summary>
    ''' Each SearchField name is looked up as a property of Contact by reflection, so a member finds
    ''' contacts only where Contact has a property with exactly that name. Matching is on the whole
    ''' value and ignores case, so "smith" finds "Smith" but not "Smithson"; an unset value matches
    ''' nothing but "". The result holds the same Contact objects.
    ''' </summary>
    Function Search(ByVal SearchProperty As SearchField, ByVal SearchString As String) As ContactCollection
        Dim mytotal As New ContactCollection
        ' Of the SearchField members, FirstName, LastName, Address, City, State and ZIP match a
        ' Contact property; for the rest, field is Nothing and the result is empty.
        Dim field As Reflection.PropertyInfo = GetType(Contact).GetProperty(SearchProperty.ToString)
        For Each tmpcontact As Contact In MyBase.List
            ' AndAlso keeps GetValue from running when the name matched no property.
            If field IsNot Nothing AndAlso UCase(CStr(field.GetValue(tmpcontact, Nothing))) = UCase(SearchString) Then
                mytotal.Add(tmpcontact)
            End If
        Next
        Return mytotal
    End Function
    ''' <summary>
    ''' Search looks up the member names, not their values, so renaming a member changes which
    ''' Contact property it reads.
    ''' </summary>
    Enum SearchField
        FirstName
        LastName
        Address
        City
        State
        Country
        ZIP
        Email
        Phone
    End Enum
    ''' <summary>
    ''' A missing file or a bad document is caught and traced, and the function then ends without a
    ''' Return, giving Nothing.
    ''' </summary>
    Public Shared Function DeserializeContactCollection(ByVal path As String) As ContactCollection
        Dim fs As FileStream
        Try
            fs = New FileStream(path, FileMode.Open)
            Dim mycontacts As ContactCollection
            Dim sX As New Xml.Serialization.XmlSerializer(GetType(ContactCollection))
            mycontacts = sX.Deserialize(fs)
            fs.Close()
            Return mycontacts
        Catch e As Exception
            Trace.WriteLine("Contact Serialization Error - " & e.Message)
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' FileMode.Create empties an existing file first, so a serializer error leaves whatever was
    ''' written so far in place of the old contents.
    ''' </summary>
    Public Shared Sub SerializeContactCollection(ByVal c As ContactCollection, ByVal path As String)
        Dim fs As FileStream
        Try
            fs = New FileStream(path, FileMode.Create)
            Dim sX As New Xml.Serialization.XmlSerializer(GetType(ContactCollection))
            sX.Serialize(fs, c)
            fs.Close()
        Catch e As Exception
            Trace.WriteLine("Contact Serialization Error - " & e.Message)
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub
End Class
