Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Namespace dbAutofin

    ''' <summary>
    ''' LINQ to SQL DataContext over the AutoFin database, with a Table for each entity that
    ''' JalvoVio queries. The parameterless constructor takes My.Settings.AutoFinConnectionString;
    ''' JalvoVio's constructor then points the connection at the server it is given.
    ''' </summary>
    <Database(Name:="AutoFin")> _
    Public Class dcAutofinDataContext
        Inherits DataContext

        ''' <summary>
        ''' Shared, so the mapping read from the entity attributes is built once and reused by every
        ''' context instance instead of on each construction.
        ''' </summary>
        Private Shared mappingSource As MappingSource = New AttributeMappingSource()

        Public Sub New()
            MyBase.New(Global.JalvoVio.My.Settings.AutoFinConnectionString, mappingSource)
        End Sub

        ''' <summary>
        ''' The string is passed straight to DataContext, which takes a full connection string or a
        ''' database file name.
        ''' </summary>
        Public Sub New(ByVal connection As String)
            MyBase.New(connection, mappingSource)
        End Sub

        Public ReadOnly Property WerkOrderHeader() As Table(Of Data.WerkOrderHeader)
            Get
                ' GetTable returns a table bound to this context. Queries on it run only when
                ' enumerated. Objects loaded through any of these properties share one identity
                ' cache, and a single SubmitChanges writes all of their changes.
                Return Me.GetTable(Of Data.WerkOrderHeader)()
            End Get
        End Property

        Public ReadOnly Property PlanningAfspraak() As Table(Of Data.PlanningAfspraak)
            Get
                Return Me.GetTable(Of Data.PlanningAfspraak)()
            End Get
        End Property

        Public ReadOnly Property View_PlanningAfspraak() As Table(Of Data.View_PlanningAfspraak)
            Get
                Return Me.GetTable(Of Data.View_PlanningAfspraak)()
            End Get
        End Property

        Public ReadOnly Property PlanningGebruiker() As Table(Of Data.PlanningGebruiker)
            Get
                ' Each pg_AfspraakID and pg_UserID pair can exist only once. Adding a second
                ' object with a pair that is already tracked is refused by the context's identity
                ' cache before any SQL runs.
                Return Me.GetTable(Of Data.PlanningGebruiker)()
            End Get
        End Property

        Public ReadOnly Property Gebruikers() As Table(Of Data.Gebruikers)
            Get
                Return Me.GetTable(Of Data.Gebruikers)()
            End Get
        End Property

        Public ReadOnly Property PlanningActiviteit() As Table(Of Data.PlanningActiviteit)
            Get
                Return Me.GetTable(Of Data.PlanningActiviteit)()
            End Get
        End Property

        Public ReadOnly Property PlanningHerhaling() As Table(Of Data.PlanningHerhaling)
            Get
                Return Me.GetTable(Of Data.PlanningHerhaling)()
            End Get
        End Property

        Public ReadOnly Property AVastGeg() As Table(Of Data.AVastGeg)
            Get
                Return Me.GetTable(Of Data.AVastGeg)()
            End Get
        End Property

        Public ReadOnly Property CConstanten() As Table(Of Data.CConstanten)
            Get
                Return Me.GetTable(Of Data.CConstanten)()
            End Get
        End Property

    End Class

End Namespace
