' Models appointments as an abstract base that tracks bindings, a shallow per-date occurrence of a
' source appointment, and typed collections. An appointment joins a collection through Add, which
' binds the collection back to it. Dispose then disposes every bound IDisposable, removes the
' appointment from each bound collection, runs the subclass Dispose(Boolean), and may ask the
' owner to save. A ShallowAppointment keeps its own date, end time and reminders but reads and
' writes everything else through its source. Disposing it records its date as an exception on the
' source's first repeat.
Namespace Appointment_Classes
''' <summary>
''' Subclasses supply the data members and Dispose(Boolean); the base keeps the owner and the two
''' binding lists, all marked NonSerialized so binary serialization skips them.
''' </summary>
<Serializable()> Public MustInherit Class AppointmentBase
    Implements IAppointment
#Region " Member Variables "
    <NonSerialized()> Private myOwner As AppointmentHashTable
    <NonSerialized()> Private Binds As New IdisposableCollection
    <NonSerialized()> Private boundcollections As New IACCollection

#End Region

#Region " Properties "
    ''' <summary>
    ''' The setter accepts only an AppointmentHashTable; any other implementation of the interface
    ''' fails the cast with InvalidCastException.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property Owner() As Plugin.IAppointmentHashTable Implements IAppointment.Owner
        Get
            Return myOwner
        End Get
        Set(ByVal Value As Plugin.IAppointmentHashTable)
            Me.myOwner = CType(Value, AppointmentHashTable)
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Acts as a toggle compared by reference: a binding already held is removed and False
    ''' returned, otherwise it is added and True returned. Everything still bound is disposed when
    ''' this appointment is disposed.
    ''' </summary>
    Public Function Bind(ByVal binding As IDisposable) As Boolean Implements IAppointment.Bind
        'look to see if the binding already exists before re-adding it
        For Each d As IDisposable In Binds
            If d Is binding Then
                Binds.Remove(d)
                ' Returning right after Remove means the loop never continues over the list it
                ' just changed.
                Return False
            End If
        Next
        Binds.Add(binding)
        Return True
    End Function

    ''' <summary>
    ''' The same toggle as Bind, for collections this appointment must leave when disposed.
    ''' </summary>
    Public Function Bind2(ByVal collection As IAppointmentCollection) As Boolean
        ' Elements are typed as CollectionBase here, which every IAppointmentCollection is.
        For Each d As CollectionBase In boundcollections
            If d Is collection Then
                boundcollections.Remove(CType(d, IAppointmentCollection))
                Return False
            End If
        Next
        boundcollections.Add(collection)
        Return True
    End Function

    ''' <summary>
    ''' Implements the collection overload of IAppointment.Bind, the one IAppointmentCollection.Add
    ''' calls.
    ''' </summary>
    Private Function IAppointment_Bind(ByVal collection As IAppointmentCollection) As Boolean Implements IAppointment.Bind
        Return Bind2(collection)
    End Function

#End Region

#Region " IDisposable Members "

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only an exact Appointment, not a subclass such as ShallowAppointment, sets the owner's
        ' Editing flag around the teardown; it is cleared again before saving.
        If GetType(Appointment) Is Me.GetType Then
            Me.myOwner.Editing = True
        End If
        ' Each binding is taken from the front and removed before it is disposed, so the loop
        ' always shrinks the list and the binding is no longer listed while its own Dispose runs.
        Do While Binds.Count > 0
            Dim o As IDisposable
            o = Binds(0)
            Binds.Remove(o)
            o.Dispose()
        Loop
        Dim c As IAppointmentCollection
        ' Removes this appointment from each collection it was added to; Remove ignores a
        ' collection that no longer holds it.
        For Each c In boundcollections
            c.Remove(Me)
        Next
        Binds = Nothing
        boundcollections = Nothing

        ' Subclass cleanup runs after all bindings are released; for ShallowAppointment this is
        ' where its date is added to the repeat exceptions.
        Dispose(True)
        System.GC.SuppressFinalize(Me)
        ' Any exception in this save step, including one from an owner that was never set, is
        ' swallowed, so Dispose does not throw from here.
        Try
            If GetType(Appointment) Is Me.GetType Then
                Me.myOwner.Editing = False
                ' Saving happens only while the application is in the Running state.
                If LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running Then
                    Me.myOwner.SaveAppointments()
                End If
            ElseIf Not Me.myOwner.Locked AndAlso LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running Then
                Me.myOwner.SaveAppointments()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Disposing "
    ''' <summary>
    ''' Subclasses release their own state here; Dispose() calls it with True.
    ''' </summary>
    Public MustOverride Sub Dispose(ByVal Disposing As Boolean)
    Public MustOverride Property Duration() As TimeSpan
    Public MustOverride ReadOnly Property Repeats() As RepeatCollection Implements IAppointment.Repeats
    Public MustOverride ReadOnly Property IsDisposed() As Boolean Implements IAppointment.IsDisposed
    Public MustOverride ReadOnly Property Reminders() As ReminderCollection Implements IAppointment.Reminders
    Public MustOverride Property AppointmentDate() As Date Implements IAppointment.AppointmentDate
    Public MustOverride Property AppointmentType() As DateType Implements IAppointment.AppointmentType
    Public MustOverride Property Description() As String Implements IAppointment.Description
    Public MustOverride Property Note() As String Implements IAppointment.Note
    Public MustOverride Property AllDay() As Boolean Implements IAppointment.AllDay
    Public MustOverride Property EndTime() As Date Implements IAppointment.EndTime
    Public MustOverride Property HasDuration() As Boolean Implements IAppointment.HasDuration
    Public MustOverride ReadOnly Property Contacts() As ContactCollection Implements IAppointment.Contacts

#End Region

#Region " IAppointment Members "


    ''' <summary>
    ''' Returns the runtime type, e.g. ShallowAppointment for a shallow occurrence rather than the
    ''' interface or base type.
    ''' </summary>
    Public Function IType() As System.Type Implements IAppointment.IType
        Return Me.GetType
    End Function

#End Region

End Class

Partial Public Class ShallowAppointment
    Inherits AppointmentBase

#Region " Member Variables "
    <NonSerialized()> Private binds As New IdisposableCollection
    Private disposed As Boolean = False
    Private myreminders As ReminderCollection
    Private mydate As Date
    Private myendtime As Date

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Registers with the source's ShallowAppointments, then takes the day from ShallowDate and the
    ''' time of day from the source to the second; a source at 09:30:15 gives that day at 09:30:15
    ''' with milliseconds dropped.
    ''' </summary>
    Public Sub New(ByVal source As Appointment, ByVal ShallowDate As Date)
        Me.MySource = source
        Me.MySource.ShallowAppointments.Add(Me)
        Me.myreminders = New ReminderCollection
        Me.mydate = New Date(ShallowDate.Year, ShallowDate.Month, ShallowDate.Day, source.AppointmentDate.Hour, source.AppointmentDate.Minute, source.AppointmentDate.Second)
        ' With no source duration the end time stays at the default Date value.
        If MySource.HasDuration Then
            Me.myendtime = Me.mydate.Add(Me.MySource.Duration)
        End If
        For Each ri As Reminder In source.Reminders
            ' Each reminder keeps its lead time: a source at 09:30 with a reminder at 09:15 has a
            ' 15-minute lead, so this occurrence gets a reminder at 09:15 on its own day. This
            ' relies on mydate being set above.
            Dim rr As New Reminder(Me.AppointmentDate.Subtract(source.AppointmentDate.Subtract(ri.RemindDate)))
            Me.Reminders.Add(rr)
        Next
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Delegating members write through to the source, so setting one on an occurrence changes the
    ''' source and every occurrence that reads from it.
    ''' </summary>
    Public Overrides Property Duration() As System.TimeSpan
        Get
            Return MySource.Duration
        End Get
        Set(ByVal Value As System.TimeSpan)
            Me.MySource.Duration = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Repeats() As RepeatCollection
        Get
            Return MySource.Repeats
        End Get
    End Property

    Public Overrides ReadOnly Property IsDisposed() As Boolean
        Get
            Return disposed
        End Get
    End Property

    ''' <summary>
    ''' These reminders belong to this occurrence alone; editing them leaves the source's reminders
    ''' untouched.
    ''' </summary>
    Public Overrides ReadOnly Property Reminders() As ReminderCollection
        Get
            Return Me.myreminders
        End Get
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' While Running, records this occurrence's date in the exceptions of the source's first
    ''' repeat. That indexing needs at least one repeat, and only ObjectDisposedException is
    ''' ignored.
    ''' </summary>
    Public Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposed Then
            If disposing Then
                Try
                    If LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running Then
                        MySource.Repeats(0).RepeatExceptions.Add(mydate)
                    End If

                Catch ex As ObjectDisposedException

                End Try

                ' Once MySource is cleared, every member that delegates to the source throws
                ' NullReferenceException.
                Me.mydate = Nothing
                Me.myreminders = Nothing
                Me.myendtime = Nothing
                MySource = Nothing

            End If
        End If
        ' disposed becomes True even when disposing is False, so any later call does nothing.
        Me.disposed = True
    End Sub

    ''' <summary>
    ''' Every value is copied before Dispose, because Dispose clears MySource. Repeat objects,
    ''' this occurrence's reminders and the contacts are shared, not copied.
    ''' </summary>
    Public Function ConvetToAppointment() As Appointment
        Dim a As New Appointment
        a.AllDay = Me.AllDay
        a.AppointmentDate = Me.AppointmentDate
        ' The end is set while HasDuration is still False, which accepts any end.
        a.EndTime = Me.EndTime
        a.HasDuration = Me.HasDuration
        For Each r As Reminder In Me.Reminders
            a.Reminders.Add(r)
        Next
        For Each c As Contact In Me.Contacts
            a.Contacts.Add(c)
        Next
        a.AppointmentType = Me.AppointmentType
        ' String.Clone returns the same instance; sharing it is harmless because strings are
        ' immutable.
        a.Note = CStr(Me.Note.Clone)
        a.Description = CStr(Me.Description.Clone)
        ' Copies the source appointment's own exception list, not the one inside a repeat.
        For Each d As Date In Me.Source.RepeatExceptions
            a.RepeatExceptions.Add(d)
        Next
        For Each r As Repeat In Me.Repeats
            a.Repeats.Add(r)
        Next
        ' Dispose adds this date to the first repeat's exceptions, and because the Repeat objects
        ' are shared, the new appointment's repeats see that date too.
        Me.Dispose()
        Return a
    End Function

#End Region

#Region " Overrides "
    ''' <summary>
    ''' Returns Nothing after Dispose.
    ''' </summary>
    Public ReadOnly Property Source() As Appointment
        Get
            Return MySource
        End Get
    End Property

    ''' <summary>
    ''' Setting the date moves neither EndTime nor the reminders, since they are separate fields.
    ''' </summary>
    Public Overrides Property AppointmentDate() As Date
        Get
            Return mydate
        End Get
        Set(ByVal value As Date)
            mydate = value
        End Set
    End Property

    Public Overrides Property AppointmentType() As DateType
        Get
            Return MySource.AppointmentType
        End Get
        Set(ByVal Value As DateType)
            Me.MySource.AppointmentType = Value
        End Set
    End Property

    Public Overrides Property Description() As String
        Get
            Return MySource.Description
        End Get
        Set(ByVal value As String)
            MySource.Description = value
        End Set
    End Property

    Public Overrides Property Note() As String
        Get
            Return MySource.Note
        End Get
        Set(ByVal value As String)
            MySource.Note = value
        End Set
    End Property
    Public Overrides Property AllDay() As Boolean
        Get
            Return MySource.AllDay
        End Get
        Set(ByVal Value As Boolean)
            Me.MySource.AllDay = Value
        End Set
    End Property

    Private Sub KillMe(ByVal e As IAppointmentEventArgs)

    End Sub

    ''' <summary>
    ''' The end time is per occurrence and never written back to the source.
    ''' </summary>
    Public Overrides Property EndTime() As Date
        Get
            Return myendtime
        End Get
        Set(ByVal Value As Date)
            myendtime = Value
        End Set
    End Property

    Public Overrides Property HasDuration() As Boolean
        Get
            Return Me.MySource.HasDuration
        End Get
        Set(ByVal Value As Boolean)
            Me.MySource.HasDuration = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Contacts() As ContactCollection
        Get
            Return MySource.Contacts
        End Get
    End Property
#End Region
End Class
#Region " StronglyTypedContactCollections "


''' <summary>
''' Holds IAppointment items and binds itself to each one added, so a disposed appointment drops out
''' of every collection it was added to through Add.
''' </summary>
<Serializable()> _
Public Class IAppointmentCollection : Inherits CollectionBase
    Implements IAC

#Region " Methods "
    ''' <summary>
    ''' Binds first, so the appointment's Dispose will remove it from this collection. Bind is a
    ''' toggle, so a binding left from an earlier Add, which Remove keeps, is made again.
    ''' </summary>
    Public Function Add(ByVal A As IAppointment) As Integer Implements IAC.Add
        If Not A.Bind(Me) Then A.Bind(Me)
        Return MyBase.List.Add(A)
    End Function

    ''' <summary>
    ''' CollectionBase throws for a missing or null item; those and any other failures are
    ''' swallowed, so removing an absent appointment does nothing.
    ''' </summary>
    Public Sub Remove(ByVal A As IAppointment) Implements IAC.Remove
        Try
            MyBase.List.Remove(A)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisposeAppt()
    End Sub

#End Region

#Region " Constructors "

#End Region

#Region " Overloads "
    Default Public Overloads Property Item(ByVal index As Integer) As IAppointment Implements IAC.Item
        Get
            Return CType(MyBase.List.Item(index), IAppointment)
        End Get
        Set(ByVal Value As IAppointment)
            ' Replaces an item without binding the new one or unbinding the old, so disposing the
            ' new item does not remove it from here.
            MyBase.List.Item(index) = Value
        End Set
    End Property

#End Region

#Region " Event Handlers "

#End Region

    
End Class
''' <summary>
''' Typed wrapper whose Add and Remove forward to the base, so the binding behaviour is the same.
''' </summary>
<Serializable()> Public Class AppointmentCollection
    Inherits IAppointmentCollection

#Region " Methods "
    Public Overloads Function Add(ByVal A As Appointment) As Integer
        Return MyBase.Add(A)
    End Function

    Public Overloads Sub Remove(ByVal A As Appointment)
        MyBase.Remove(A)
    End Sub

    Private Sub DisposeAppt()
    End Sub
#End Region

#Region " Constructors "

#End Region

#Region " Overrides "

#End Region

#Region " Overloads "
    Default Public Overloads Property Item(ByVal index As Integer) As Appointment
        Get
            ' The cast fails for any non-Appointment item, such as a ShallowAppointment added
            ' through the base Add.
            Return CType(MyBase.List.Item(index), Appointment)
        End Get
        Set(ByVal Value As Appointment)
            MyBase.Item(index) = Value
        End Set
    End Property

#End Region

#Region " Event Handlers "
    Private Sub RemoveDisposedAppt(ByVal e As IAppointmentEventArgs)
        Try
            If LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Closing Then Exit Sub 'bypass this when being closed
            MyBase.List.Remove(e.Target)
        Catch ex As Exception
            'already removed
        End Try

    End Sub
#End Region

    Sub New()

    End Sub


    ''' <summary>
    ''' Overwrites any existing file. A failure reaches the caller, with the file closed.
    ''' </summary>
    Public Sub Serialize(ByVal path As String)
        Dim x As New System.Xml.Serialization.XmlSerializer(GetType(AppointmentCollection))
        Dim f As New IO.FileStream(path, IO.FileMode.Create)
        Try
            x.Serialize(f, Me)
        Finally
            f.Close()
        End Try
    End Sub

End Class

''' <summary>
''' Stores dates boxed in the base list. Remove deletes the first equal value and, unlike
''' IAppointmentCollection.Remove, lets CollectionBase's exception for a missing date reach the
''' caller.
''' </summary>
<Serializable()> Public Class DateTimeCollection : Inherits CollectionBase

#Region " Methods "
    Public Function Add(ByVal A As Date) As Integer
        Return MyBase.List.Add(A)
    End Function

    Public Sub Remove(ByVal A As Date)
        MyBase.List.Remove(A)
    End Sub

#End Region
    Default Public Overloads Property Item(ByVal index As Integer) As Date
        Get
            Return CType(MyBase.List.Item(index), Date)
        End Get
        Set(ByVal Value As Date)
            MyBase.List.Item(index) = Value
        End Set
    End Property
#Region " Constructors "

#End Region

End Class

#End Region

#Region " EventHandlers "
''' <summary>
''' Carries the appointment an event concerns; the target is fixed at construction.
''' </summary>
Public Class IAppointmentEventArgs


    Private mytarget As IAppointment
    Public ReadOnly Property Target() As IAppointment
        Get
            Return mytarget
        End Get
    End Property
    Public Sub New(ByVal target As IAppointment)
        Me.mytarget = target
    End Sub


End Class

#End Region
End Namespace
