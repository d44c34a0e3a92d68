Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports System.ComponentModel

Namespace dbAutofin.Data

    ''' <summary>
    ''' Maps one row of dbo.PlanningGebruiker: a mechanic planned on an appointment, with the
    ''' mechanic's note (shown in the view as vpa_OpmerkingMonteur). The key is the pair
    ''' pg_AfspraakID and pg_UserID.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.PlanningGebruiker")> _
    Public Class PlanningGebruiker
        Implements INotifyPropertyChanging, INotifyPropertyChanged

        ''' <summary>
        ''' One shared args object with an empty property name serves every PropertyChanging raise,
        ''' so nothing is allocated per change. Listeners learn only that this object is about to
        ''' change, not which member. LINQ to SQL change tracking needs no more than that to copy
        ''' the original values.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
        Private _pg_AfspraakID As Integer
        Private _pg_UserID As Integer
        Private _pg_Opmerking As String

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This key and pg_UserID are both marked IsPrimaryKey, so LINQ to SQL identifies a row by
        ''' the pair. It does not accept a changed key member on an object it already tracks.
        ''' </summary>
        <Column(Storage:="_pg_AfspraakID", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
        Public Property pg_AfspraakID() As Integer
            Get
                Return Me._pg_AfspraakID
            End Get
            Set(ByVal value As Integer)
                ' Assigning the current value raises no events, so a tracked row is not marked as
                ' modified. For example, setting 12 when the field already holds 12 leaves the row
                ' unchanged.
                If ((Me._pg_AfspraakID = value) _
                            = False) Then
                    ' Changing is raised before the field is written so that a tracker can take
                    ' the old value first. Raising it after the write would record the new value
                    ' as the original.
                    Me.SendPropertyChanging()
                    Me._pg_AfspraakID = value
                    Me.SendPropertyChanged("pg_AfspraakID")
                End If
            End Set
        End Property

        <Column(Storage:="_pg_UserID", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
        Public Property pg_UserID() As Integer
            Get
                Return Me._pg_UserID
            End Get
            Set(ByVal value As Integer)
                If ((Me._pg_UserID = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pg_UserID = value
                    Me.SendPropertyChanged("pg_UserID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No constructor fills this field, so a new row starts with Nothing here. It needs a real
        ''' string before it is inserted, because the column is NOT NULL.
        ''' </summary>
        <Column(Storage:="_pg_Opmerking", DbType:="NVarChar(500) NOT NULL", CanBeNull:=False)> _
        Public Property pg_Opmerking() As String
            Get
                Return Me._pg_Opmerking
            End Get
            Set(ByVal value As String)
                ' Shared String.Equals accepts Nothing on either side without throwing and
                ' compares ordinally. Nothing versus an empty string therefore counts as a change.
                If (String.Equals(Me._pg_Opmerking, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._pg_Opmerking = value
                    Me.SendPropertyChanged("pg_Opmerking")
                End If
            End Set
        End Property

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub SendPropertyChanging()
            If (Not (Me.PropertyChangingEvent) Is Nothing) Then
                RaiseEvent PropertyChanging(Me, PlanningGebruiker.emptyChangingEventArgs)
            End If
        End Sub

        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
            ' The backing delegate is tested so that no PropertyChangedEventArgs is allocated when
            ' there are no listeners.
            If (Not (Me.PropertyChangedEvent) Is Nothing) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

End Namespace
