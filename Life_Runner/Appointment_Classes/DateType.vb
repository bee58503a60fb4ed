Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Namespace Appointment_Classes
''' <summary>
''' A named date category with a 16x16 icon. Because it is a Structure, the collection stores
''' copies, so changing a retrieved item leaves the stored one unchanged.
''' </summary>
<Serializable()> Public Structure DateType
    Private myPicture As Bitmap

    ''' <summary>
    ''' Returns the <see cref="Bitmap"/> image from the DateType
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property Picture() As Bitmap
        Get
            Return myPicture
        End Get
    End Property

    ''' <summary>
    ''' Sets or gets the DateType name
    ''' </summary>
    Public Property Name() As String
        Get
            Return myName
        End Get
        Set(ByVal Value As String)
            myName = Value
        End Set
    End Property

    ''' <summary>
    ''' Public, so XmlSerializer writes this field as well as Name.
    ''' </summary>
    Public myName As String
    ''' <summary>
    ''' Creates a DateType with the specified image and name
    ''' </summary>
    ''' <param name="imagepath">Full path of picture file</param>
    ''' <param name="dname">Name of DateType</param>
    Public Sub New(ByVal imagepath As String, ByVal dname As String)

        Name = dname
        ' Every constructor and SetPicture scales to 16x16 regardless of source size or aspect
        ' ratio. This matches the ImageList built in GetImageList.
        Using source As Image = Bitmap.FromFile(imagepath)
            myPicture = New Bitmap(source, 16, 16)
        End Using
    End Sub

    ''' <summary>
    ''' Creates a datetype with the specified image and name;
    ''' </summary>
    Public Sub New(ByVal image As Image, ByVal dname As String)
        Name = dname
        ' A null image gets a blank 16x16 bitmap, so Picture is never Nothing after this
        ' constructor.
        If Not (image Is Nothing) Then
            myPicture = New Bitmap(image, 16, 16)
        Else
            myPicture = New Bitmap(16, 16)
        End If
    End Sub

    ''' <summary>
    ''' Creates a DateType with the specified name and a blank picture.
    ''' </summary>
    ''' <param name="dname">Name of DateType</param>
    Public Sub New(ByVal dname As String)
        ' Picture is set before the name here, which makes no difference to the result.
        Me.myPicture = New Bitmap(16, 16)
        myName = dname
    End Sub

    ''' <summary>
    ''' Sets picture of DateType
    ''' </summary>
    ''' <param name="imagepath">full path of file</param>
    Public Sub SetPicture(ByVal imagepath As String)
        Using source As Image = Bitmap.FromFile(imagepath)
            SetPicture(source)
        End Using
    End Sub

    ''' <summary>
    ''' Sets picture of Datetype
    ''' </summary>
    Public Sub SetPicture(ByVal image As Image)
        Me.myPicture = New Bitmap(image, 16, 16)
    End Sub

    ''' <summary>
    ''' Text format is width, height, then one ARGB integer per pixel, row by row, all separated by
    ''' "|". For example, a 2x1 bitmap holding opaque black then opaque white gives
    ''' "2|1|-16777216|-1". A null bitmap gives "".
    ''' </summary>
    Public Shared Function BitmapToString(ByVal b As Bitmap) As String
        If b Is Nothing Then
            Return ""
        End If
        Dim c As Color
        Dim pixelvalue As Integer
        Dim PictureString As StringBuilder
        PictureString = New StringBuilder
        PictureString.Append(b.Width)
        PictureString.Append("|")
        PictureString.Append(b.Height)
        Dim cx As Integer = 0
        Dim cy As Integer = 0

        For cy = 0 To b.Height - 1
            For cx = 0 To b.Width - 1
                PictureString.Append("|")
                c = b.GetPixel(cx, cy)
                pixelvalue = c.ToArgb
                PictureString.Append(pixelvalue.ToString)
            Next
        Next

        Return PictureString.ToString
    End Function

    ''' <summary>
    ''' Inverse of BitmapToString. An empty string, or Nothing (which VB treats as equal to ""),
    ''' gives Nothing. A string with fewer than width*height pixel fields throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function StringtoBitmap(ByVal bitstring As String) As Bitmap
        If bitstring = "" Then
            Return Nothing
        End If

        Dim fields() As String
        fields = bitstring.Split("|"c)
        Dim cx, cy, count, pixel As Integer
        Dim swide, shigh As Integer
        swide = CType(fields(0), Integer)
        shigh = CType(fields(1), Integer)
        cy = 0
        cx = 0
        ' Fields 0 and 1 hold the size, so pixel data starts at field 2.
        count = 2
        Dim b As Bitmap = New Bitmap(swide, shigh)

        For cy = 0 To shigh - 1
            For cx = 0 To swide - 1
                b.SetPixel(cx, cy, Color.FromArgb(CType(fields(count), Integer)))
                count += 1
            Next
        Next

        Return b
    End Function

    ''' <summary>
    ''' Text form of the picture for text-based serialization. Setting it to "" leaves Picture as
    ''' Nothing.
    ''' </summary>
    Public Property StringPicture() As String
        Get
            Return BitmapToString(myPicture)
        End Get
        Set(ByVal Value As String)
            myPicture = StringtoBitmap(Value)
        End Set
    End Property

End Structure

''' <summary>
''' Date types saved with BinaryFormatter. Only the types listed in DateTypeBinder can be read back.
''' </summary>
<Serializable()> Public Class DateTypeCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Matches on the full type name alone and ignores the assembly name. Any unlisted type stops
    ''' reading with a SerializationException.
    ''' </summary>
    Private NotInheritable Class DateTypeBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Any new field type stored in a date type file must be added here, or files containing it
        ''' will no longer load.
        ''' </summary>
        Private Shared ReadOnly permitted() As Type = {GetType(DateTypeCollection), GetType(DateType), GetType(ArrayList), GetType(Bitmap), GetType(Object()), GetType(Byte()), GetType(String), GetType(Integer)}

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            For Each t As Type In permitted
                If t.FullName = typeName Then
                    Return t
                End If
            Next
            Throw New SerializationException("Unexpected type in datatype file: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Returns False on any failure instead of throwing. An existing file is replaced.
    ''' </summary>
    Public Shared Function SerializeDateTypes(ByVal list As DateTypeCollection, ByVal filename As String) As Boolean
        Try
            Dim fs As New FileStream(filename, FileMode.Create)
            Dim b As New BinaryFormatter
            b.Serialize(fs, list)
            fs.Close()
            Return True
        Catch e As Exception
            e.ToString()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' File errors are not passed to the caller. A missing file is created empty and an empty
    ''' collection returned; an empty or unreadable file also gives an empty collection.
    ''' </summary>
    Public Shared Function DeserializeDateTypes(ByVal filename As String) As DateTypeCollection

        Dim d As New DateTypeCollection
        Try
            Dim fs As New FileStream(filename, FileMode.Open)
            Dim b As New BinaryFormatter
            b.Binder = New DateTypeBinder
            ' An empty file ends the stream immediately; that case is expected and is not traced.
            ' Other read errors go to Trace.
            Try
                d = CType(b.Deserialize(fs), DateTypeCollection)
            Catch ex As EndOfStreamException
            Catch e As Exception
                Trace.WriteLine("Datetype Error--------------------")
                Trace.WriteLine(e.ToString)
                Trace.WriteLine("--------------------------------------------------")
            End Try

            fs.Close()
        Catch ex As FileNotFoundException
            ' Creates the file so that later loads and saves find it in place.
            Dim f As New FileStream(filename, FileMode.Create)
            f.Close()
        Catch e As Exception

        End Try
        Return d

    End Function


#Region " Collection Stuff "
    ''' <summary>
    ''' Adds a <see cref="DateType"/> to the <see cref="DateTypeCollection"/>
    ''' </summary>
    ''' <param name="d">DateType to add to collection</param>
    Public Overloads Function Add(ByVal d As DateType) As Integer
        Return List.Add(d)
    End Function

    ''' <summary>
    ''' Removes the specified <see cref="DateType"/> from the collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal d As DateType)
        ' Matches by value equality of every field, including the picture reference, not by name.
        ' A DateType built separately with the same name is not found.
        List.Remove(d)
    End Sub

    ''' <summary>
    ''' Removes the first <see cref="DateType"/> that matches <paramref name="name"/>.
    ''' </summary>
    ''' <param name="name">Name of <see cref="DateType"/></param>
    Public Overloads Sub Remove(ByVal name As String)
        ' IndexOf returns -1 for an unknown name, so this lookup throws
        ' ArgumentOutOfRangeException.
        Dim d As DateType = Me(name)
        ' Matches because d was copied from the stored item and shares its name and picture
        ' reference.
        Me.Remove(d)
    End Sub

    ''' <summary>
    ''' Checks to see if specified <see cref="DateType"/> exists.
    ''' </summary>
    ''' <param name="name">Name of <see cref="DateType"/></param>
    ''' <returns>Boolean</returns>
    Public Function Exists(ByVal name As String) As Boolean
        Dim myDateType As DateType
        For Each myDateType In List
            If myDateType.Name = name Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns a <see cref="DateType"/> based on its <paramref name="name"/>.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As DateType
        Get
            Return CType(List.Item(IndexOf(name)), DateType)
        End Get
    End Property

    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As DateType
        Get
            Return CType(List.Item(index), DateType)
        End Get
    End Property

    ''' <summary>
    ''' Matches by name only, unlike Remove(DateType).
    ''' </summary>
    Public Overloads Function IndexOf(ByVal type As DateType) As Integer
        Return Me.IndexOf(type.Name)
    End Function

    ''' <summary>
    ''' Returns the index of a specified <see cref="DateType"/>
    ''' </summary>
    ''' <param name="search">Name of <see cref="DateType"/></param>
    Public Overloads Function IndexOf(ByVal search As String) As Integer
        ' Returns the first matching index, or -1 when no name matches.
        Dim i, result As Integer
        result = -1
        For i = 0 To Me.List.Count - 1
            Dim myDateType As DateType = CType(List.Item(i), DateType)
            If myDateType.Name = search Then
                Return i
            End If
        Next
        Return result
    End Function

#End Region

    ''' <summary>
    ''' Images are added in collection order, so image index i is the icon of item i.
    ''' </summary>
    Public Function GetImageList() As ImageList
        Dim icons As New ImageList
        icons.ImageSize = New Size(16, 16)
        Dim d As DateType
        For Each d In List
            icons.Images.Add(d.Picture)
        Next
        Return icons
    End Function
End Class
End Namespace
