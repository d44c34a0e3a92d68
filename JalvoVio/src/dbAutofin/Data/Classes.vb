' Maps three database tables onto LINQ to SQL entity classes, Gebruikers, PlanningAfspraak and
' PlanningActiviteit, so a DataContext can query, insert, update and delete their rows. In each
' class, Column attributes name a private Storage field, so LINQ to SQL fills those fields
' directly when it loads rows and does not go through the property setters. Code that changes a
' value goes through the public setters instead. Each setter compares the old and new value,
' raises PropertyChanging, writes the field and then raises PropertyChanged. This lets a tracking
' DataContext capture the original values before the change and mark the entity as modified, so
' that SubmitChanges sends an UPDATE.
Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports System.ComponentModel

Namespace dbAutofin.Data

    ''' <summary>
    ''' Each property's Column DbType records the SQL column type and length. A value that is valid
    ''' in .NET but outside that type is only refused by the database when changes are submitted,
    ''' not when the property is set.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Gebruikers")> _
    Public Class Gebruikers
        Implements INotifyPropertyChanging, INotifyPropertyChanged

        ''' <summary>
        ''' The PropertyChanging arguments carry no property name, so one shared instance is reused
        ''' for every raise from every Gebruikers object instead of allocating a new one each time.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
        ''' <summary>
        ''' Maps a SmallInt key with no IsDbGenerated flag, so the caller must assign a unique value
        ''' before inserting; left at its default it stays 0.
        ''' </summary>
        Private _gebr_UserId As Short
        Private _gebr_Naam As String
        Private _gebr_VolledigeNaam As String
        Private _gebr_Straat As String
        Private _gebr_Huisnummer As String
        Private _gebr_Postcode As String
        Private _gebr_Plaats As String
        Private _gebr_TelVast As String
        Private _gebr_TelMobiel As String
        Private _gebr_TelIntern As String
        Private _gebr_EMail As String
        Private _gebr_SofieNr As String
        ''' <summary>
        ''' Non-nullable, so a new object starts at DateTime.MinValue (year 1). That is below the
        ''' lowest date a SQL Server DateTime column accepts (1753), so it must be set before an
        ''' insert.
        ''' </summary>
        Private _gebr_GeboorteDatum As DateTime
        Private _gebr_Monteur As Boolean
        Private _gebr_Verkoper As Boolean
        Private _gebr_Administratie As Boolean
        Private _gebr_Keurmeester As Boolean
        Private _gebr_MagInloggen As Boolean
        Private _gebr_TonenInLijst As Boolean
        ''' <summary>
        ''' Hour-rate style amounts in this class map to Decimal(18,2), which keeps two decimal
        ''' places in the database whatever scale the .NET value carries.
        ''' </summary>
        Private _gebr_Uurtarief As Decimal
        Private _gebr_Kostprijs As Decimal
        ''' <summary>
        ''' Decimal(6,0) columns hold whole numbers of at most six digits, so the database can store
        ''' at most 999999 here.
        ''' </summary>
        Private _gebr_Pasnummer As Decimal
        Private _gebr_Pinkode As Decimal
        Private _gebr_Password As String
        Private _gebr_Keurmeesternaam As String
        Private _gebr_Kleur As String
        Private _gebr_Planbaar As Boolean
        ''' <summary>
        ''' Uid, TmsUpdate and TmsCreate are the only nullable columns of this table and the only
        ''' ones marked UpdateCheck.Never on their properties below. A new object starts with all
        ''' three as Nothing.
        ''' </summary>
        Private _Uid As Short?
        Private _TmsUpdate As DateTime?
        Private _TmsCreate As DateTime?

        ''' <summary>
        ''' Leaves every field at its type default. The string fields are Nothing although their
        ''' columns are NOT NULL, so each string property has to be assigned before the object is
        ''' inserted.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This property is the only primary key of the table, and LINQ to SQL uses it for
        ''' identity: two loads of the same key give back the same tracked object. Changing the key
        ''' of an object the DataContext already tracks is refused by LINQ to SQL.
        ''' </summary>
        <Column(Storage:="_gebr_UserId", DbType:="SmallInt NOT NULL", IsPrimaryKey:=True)> _
        Public Property gebr_UserId() As Short
            Get
                Return Me._gebr_UserId
            End Get
            Set(ByVal value As Short)
                ' The setter compares first, so assigning the value the field already holds raises
                ' no events and does not mark the entity as changed. For example, setting 5 when
                ' the field already holds 5 does nothing.
                If ((Me._gebr_UserId = value) _
                            = False) Then
                    ' PropertyChanging is raised while the field still holds the old value, so a
                    ' tracking DataContext can keep the original value for its change detection
                    ' and concurrency check before the write.
                    Me.SendPropertyChanging()
                    Me._gebr_UserId = value
                    ' The property name is passed as a literal, so renaming the property means
                    ' changing this string too, or listeners will see a name that no longer
                    ' exists.
                    Me.SendPropertyChanged("gebr_UserId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' CanBeNull:=False tells LINQ to SQL the column never holds NULL. The default equality
        ''' check applies to this column on update, because there is no version column in this
        ''' class.
        ''' </summary>
        <Column(Storage:="_gebr_Naam", DbType:="VarChar(25) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Naam() As String
            Get
                Return Me._gebr_Naam
            End Get
            Set(ByVal value As String)
                ' The shared String.Equals accepts Nothing on either side and compares by ordinal
                ' content. Nothing against Nothing counts as equal, but Nothing against an empty
                ' string counts as a change and raises both events.
                If (String.Equals(Me._gebr_Naam, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Naam = value
                    Me.SendPropertyChanged("gebr_Naam")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(50) allows at most 50 characters. Longer values pass the setter and are only
        ''' rejected by the database on submit.
        ''' </summary>
        <Column(Storage:="_gebr_VolledigeNaam", DbType:="VarChar(50) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_VolledigeNaam() As String
            Get
                Return Me._gebr_VolledigeNaam
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_VolledigeNaam, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_VolledigeNaam = value
                    Me.SendPropertyChanged("gebr_VolledigeNaam")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column limit here is 50 characters. The setter does not trim or check length.
        ''' </summary>
        <Column(Storage:="_gebr_Straat", DbType:="VarChar(50) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Straat() As String
            Get
                Return Me._gebr_Straat
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Straat, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Straat = value
                    Me.SendPropertyChanged("gebr_Straat")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(10) allows at most ten characters. The setter does not check length, so a longer
        ''' value fails on submit.
        ''' </summary>
        <Column(Storage:="_gebr_Huisnummer", DbType:="VarChar(10) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Huisnummer() As String
            Get
                Return Me._gebr_Huisnummer
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Huisnummer, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Huisnummer = value
                    Me.SendPropertyChanged("gebr_Huisnummer")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The ten-character limit again belongs only to the database column. Any format rules for
        ''' this value are not enforced here.
        ''' </summary>
        <Column(Storage:="_gebr_Postcode", DbType:="VarChar(10) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Postcode() As String
            Get
                Return Me._gebr_Postcode
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Postcode, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Postcode = value
                    Me.SendPropertyChanged("gebr_Postcode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column limit here is 50 characters, and only the database enforces it.
        ''' </summary>
        <Column(Storage:="_gebr_Plaats", DbType:="VarChar(50) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Plaats() As String
            Get
                Return Me._gebr_Plaats
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Plaats, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Plaats = value
                    Me.SendPropertyChanged("gebr_Plaats")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The three telephone columns each allow 32 characters as plain VarChar text, so any
        ''' formatting is stored exactly as given.
        ''' </summary>
        <Column(Storage:="_gebr_TelVast", DbType:="VarChar(32) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_TelVast() As String
            Get
                Return Me._gebr_TelVast
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_TelVast, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_TelVast = value
                    Me.SendPropertyChanged("gebr_TelVast")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This column has the same 32-character VarChar limit as the other telephone columns.
        ''' </summary>
        <Column(Storage:="_gebr_TelMobiel", DbType:="VarChar(32) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_TelMobiel() As String
            Get
                Return Me._gebr_TelMobiel
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_TelMobiel, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_TelMobiel = value
                    Me.SendPropertyChanged("gebr_TelMobiel")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This column has the same 32-character VarChar limit as the other telephone columns.
        ''' </summary>
        <Column(Storage:="_gebr_TelIntern", DbType:="VarChar(32) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_TelIntern() As String
            Get
                Return Me._gebr_TelIntern
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_TelIntern, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_TelIntern = value
                    Me.SendPropertyChanged("gebr_TelIntern")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(100) allows at most 100 characters. The setter performs no format check on the
        ''' value.
        ''' </summary>
        <Column(Storage:="_gebr_EMail", DbType:="VarChar(100) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_EMail() As String
            Get
                Return Me._gebr_EMail
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_EMail, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_EMail = value
                    Me.SendPropertyChanged("gebr_EMail")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(32) stores the value as text, so leading zeros survive, unlike in a numeric
        ''' column.
        ''' </summary>
        <Column(Storage:="_gebr_SofieNr", DbType:="VarChar(32) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_SofieNr() As String
            Get
                Return Me._gebr_SofieNr
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_SofieNr, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_SofieNr = value
                    Me.SendPropertyChanged("gebr_SofieNr")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column is DateTime NOT NULL, so the value must lie within the SQL DateTime range
        ''' when submitted.
        ''' </summary>
        <Column(Storage:="_gebr_GeboorteDatum", DbType:="DateTime NOT NULL")> _
        Public Property gebr_GeboorteDatum() As DateTime
            Get
                Return Me._gebr_GeboorteDatum
            End Get
            Set(ByVal value As DateTime)
                ' DateTime equality compares ticks only and ignores Kind. Replacing a Local value
                ' with a Utc value that has the same ticks therefore counts as no change and
                ' raises no events.
                If ((Me._gebr_GeboorteDatum = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_GeboorteDatum = value
                    Me.SendPropertyChanged("gebr_GeboorteDatum")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Bit NOT NULL columns map to Boolean. A new object starts with every flag False until it
        ''' is set.
        ''' </summary>
        <Column(Storage:="_gebr_Monteur", DbType:="Bit NOT NULL")> _
        Public Property gebr_Monteur() As Boolean
            Get
                Return Me._gebr_Monteur
            End Get
            Set(ByVal value As Boolean)
                ' For Booleans the check only lets a real flip through. Setting True on a True
                ' field raises nothing.
                If ((Me._gebr_Monteur = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Monteur = value
                    Me.SendPropertyChanged("gebr_Monteur")
                End If
            End Set
        End Property

        <Column(Storage:="_gebr_Verkoper", DbType:="Bit NOT NULL")> _
        Public Property gebr_Verkoper() As Boolean
            Get
                Return Me._gebr_Verkoper
            End Get
            Set(ByVal value As Boolean)
                If ((Me._gebr_Verkoper = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Verkoper = value
                    Me.SendPropertyChanged("gebr_Verkoper")
                End If
            End Set
        End Property

        <Column(Storage:="_gebr_Administratie", DbType:="Bit NOT NULL")> _
        Public Property gebr_Administratie() As Boolean
            Get
                Return Me._gebr_Administratie
            End Get
            Set(ByVal value As Boolean)
                If ((Me._gebr_Administratie = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Administratie = value
                    Me.SendPropertyChanged("gebr_Administratie")
                End If
            End Set
        End Property

        <Column(Storage:="_gebr_Keurmeester", DbType:="Bit NOT NULL")> _
        Public Property gebr_Keurmeester() As Boolean
            Get
                Return Me._gebr_Keurmeester
            End Get
            Set(ByVal value As Boolean)
                If ((Me._gebr_Keurmeester = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Keurmeester = value
                    Me.SendPropertyChanged("gebr_Keurmeester")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This flag follows the same compare, notify, write, notify pattern. Nothing in this class
        ''' reads it.
        ''' </summary>
        <Column(Storage:="_gebr_MagInloggen", DbType:="Bit NOT NULL")> _
        Public Property gebr_MagInloggen() As Boolean
            Get
                Return Me._gebr_MagInloggen
            End Get
            Set(ByVal value As Boolean)
                If ((Me._gebr_MagInloggen = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_MagInloggen = value
                    Me.SendPropertyChanged("gebr_MagInloggen")
                End If
            End Set
        End Property

        <Column(Storage:="_gebr_TonenInLijst", DbType:="Bit NOT NULL")> _
        Public Property gebr_TonenInLijst() As Boolean
            Get
                Return Me._gebr_TonenInLijst
            End Get
            Set(ByVal value As Boolean)
                If ((Me._gebr_TonenInLijst = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_TonenInLijst = value
                    Me.SendPropertyChanged("gebr_TonenInLijst")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal(18,2) stores at most two decimal places in the database.
        ''' </summary>
        <Column(Storage:="_gebr_Uurtarief", DbType:="Decimal(18,2) NOT NULL")> _
        Public Property gebr_Uurtarief() As Decimal
            Get
                Return Me._gebr_Uurtarief
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores scale, so replacing 10.0 with 10.00 counts as unchanged
                ' and raises no events, even though the printed forms differ.
                If ((Me._gebr_Uurtarief = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Uurtarief = value
                    Me.SendPropertyChanged("gebr_Uurtarief")
                End If
            End Set
        End Property

        <Column(Storage:="_gebr_Kostprijs", DbType:="Decimal(18,2) NOT NULL")> _
        Public Property gebr_Kostprijs() As Decimal
            Get
                Return Me._gebr_Kostprijs
            End Get
            Set(ByVal value As Decimal)
                If ((Me._gebr_Kostprijs = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Kostprijs = value
                    Me.SendPropertyChanged("gebr_Kostprijs")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only whole numbers of up to six digits fit the database column, although the .NET
        ''' Decimal accepts fractions and larger values.
        ''' </summary>
        <Column(Storage:="_gebr_Pasnummer", DbType:="Decimal(6,0) NOT NULL")> _
        Public Property gebr_Pasnummer() As Decimal
            Get
                Return Me._gebr_Pasnummer
            End Get
            Set(ByVal value As Decimal)
                If ((Me._gebr_Pasnummer = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Pasnummer = value
                    Me.SendPropertyChanged("gebr_Pasnummer")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This column has the same Decimal(6,0) shape as the one above: whole numbers of at most
        ''' six digits in the database.
        ''' </summary>
        <Column(Storage:="_gebr_Pinkode", DbType:="Decimal(6,0) NOT NULL")> _
        Public Property gebr_Pinkode() As Decimal
            Get
                Return Me._gebr_Pinkode
            End Get
            Set(ByVal value As Decimal)
                If ((Me._gebr_Pinkode = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Pinkode = value
                    Me.SendPropertyChanged("gebr_Pinkode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(15) caps the stored text at 15 characters. The value is kept and compared as
        ''' plain text in this class.
        ''' </summary>
        <Column(Storage:="_gebr_Password", DbType:="VarChar(15) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Password() As String
            Get
                Return Me._gebr_Password
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Password, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Password = value
                    Me.SendPropertyChanged("gebr_Password")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column allows at most 50 characters and cannot be NULL.
        ''' </summary>
        <Column(Storage:="_gebr_Keurmeesternaam", DbType:="VarChar(50) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Keurmeesternaam() As String
            Get
                Return Me._gebr_Keurmeesternaam
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Keurmeesternaam, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Keurmeesternaam = value
                    Me.SendPropertyChanged("gebr_Keurmeesternaam")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column allows at most 15 characters. The text is stored as given, with no parsing
        ''' here.
        ''' </summary>
        <Column(Storage:="_gebr_Kleur", DbType:="VarChar(15) NOT NULL", CanBeNull:=False)> _
        Public Property gebr_Kleur() As String
            Get
                Return Me._gebr_Kleur
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._gebr_Kleur, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Kleur = value
                    Me.SendPropertyChanged("gebr_Kleur")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This Bit flag starts False on a new object.
        ''' </summary>
        <Column(Storage:="_gebr_Planbaar", DbType:="Bit NOT NULL")> _
        Public Property gebr_Planbaar() As Boolean
            Get
                Return Me._gebr_Planbaar
            End Get
            Set(ByVal value As Boolean)
                If ((Me._gebr_Planbaar = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._gebr_Planbaar = value
                    Me.SendPropertyChanged("gebr_Planbaar")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UpdateCheck.Never leaves this column out of the WHERE clause LINQ to SQL builds for
        ''' optimistic concurrency. The other columns use the default check, so a concurrent change
        ''' to them, but not to this one, makes SubmitChanges report a change conflict.
        ''' </summary>
        <Column(Storage:="_Uid", DbType:="SmallInt", UpdateCheck:=System.Data.Linq.Mapping.UpdateCheck.Never)> _
        Public Property Uid() As Short?
            Get
                Return Me._Uid
            End Get
            Set(ByVal value As Short?)
                ' Nullable Equals treats two empty values as equal and otherwise compares the
                ' contained values. Going from Nothing to 0 is a change; going from Nothing to
                ' Nothing is not.
                If (Me._Uid.Equals(value) = False) Then
                    Me.SendPropertyChanging()
                    Me._Uid = value
                    Me.SendPropertyChanged("Uid")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This column is nullable and also excluded from concurrency checks, so a different value
        ''' in the database does not block an update of the row.
        ''' </summary>
        <Column(Storage:="_TmsUpdate", DbType:="DateTime", UpdateCheck:=System.Data.Linq.Mapping.UpdateCheck.Never)> _
        Public Property TmsUpdate() As DateTime?
            Get
                Return Me._TmsUpdate
            End Get
            Set(ByVal value As DateTime?)
                ' The comparison is the same Nullable Equals as for Uid. Assigning Nothing over
                ' Nothing raises no events.
                If (Me._TmsUpdate.Equals(value) = False) Then
                    Me.SendPropertyChanging()
                    Me._TmsUpdate = value
                    Me.SendPropertyChanged("TmsUpdate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This column is nullable and excluded from concurrency checks, like TmsUpdate.
        ''' </summary>
        <Column(Storage:="_TmsCreate", DbType:="DateTime", UpdateCheck:=System.Data.Linq.Mapping.UpdateCheck.Never)> _
        Public Property TmsCreate() As DateTime?
            Get
                Return Me._TmsCreate
            End Get
            Set(ByVal value As DateTime?)
                If (Me._TmsCreate.Equals(value) = False) Then
                    Me.SendPropertyChanging()
                    Me._TmsCreate = value
                    Me.SendPropertyChanged("TmsCreate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A tracking DataContext subscribes here to learn that an entity is about to change.
        ''' Without a subscriber, the setters still write their fields.
        ''' </summary>
        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        ''' <summary>
        ''' Raised after the field holds the new value, with the property's name, for data-binding
        ''' and other listeners.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Overridable, so a subclass can add work around the notification. An override that does
        ''' not call the base version stops change tracking for this entity.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanging()
            ' PropertyChangingEvent is the hidden delegate field VB generates for the event. It
            ' stays Nothing until a handler is added.
            If (Not (Me.PropertyChangingEvent) Is Nothing) Then
                RaiseEvent PropertyChanging(Me, Gebruikers.emptyChangingEventArgs)
            End If
        End Sub

        ''' <summary>
        ''' A new argument object is created on each call because, unlike PropertyChanging, it
        ''' carries the property name.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
            If (Not (Me.PropertyChangedEvent) Is Nothing) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The table has a composite key of pa_AfspraakID and pa_Filiaal. LINQ to SQL identifies a row
    ''' by both values together.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.PlanningAfspraak")> _
    Public Class PlanningAfspraak
        Implements INotifyPropertyChanging, INotifyPropertyChanged

        ''' <summary>
        ''' This is the same shared, nameless PropertyChanging argument object as in Gebruikers,
        ''' here shared by all PlanningAfspraak objects.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
        ''' <summary>
        ''' Generated by the database on insert, see the attribute on pa_AfspraakID. It is 0 on a
        ''' new object until SubmitChanges has inserted it.
        ''' </summary>
        Private _pa_AfspraakID As Integer
        Private _pa_Filiaal As Integer
        ''' <summary>
        ''' TinyInt NOT NULL maps to Byte, so the value lies in 0 to 255. The setter does not
        ''' restrict it further.
        ''' </summary>
        Private _pa_Afgehandeld As Byte
        Private _pa_Werkordernr As Integer
        Private _pa_Activiteitnr As Integer
        ''' <summary>
        ''' This DateTime is non-nullable and must be set before insert, because the default
        ''' DateTime.MinValue is outside the SQL DateTime range.
        ''' </summary>
        Private _pa_StartTijd As DateTime
        Private _pa_TijdsDuur As Integer
        Private _pa_HerhalingID As Integer
        ''' <summary>
        ''' Unlike the VarChar strings elsewhere, this is NVarChar, so it stores Unicode text up to
        ''' 500 characters.
        ''' </summary>
        Private _pa_Opmerking As String
        ''' <summary>
        ''' This is the only nullable column of the table. It takes part in the concurrency check,
        ''' because its attribute does not set UpdateCheck.Never.
        ''' </summary>
        Private _pa_Lock As DateTime?

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' IsDbGenerated makes LINQ to SQL leave this column out of the INSERT. AutoSync.OnInsert
        ''' reads the database-assigned value back into the field afterwards. For example, a new
        ''' appointment shows 0 before SubmitChanges and the database-assigned number after it.
        ''' </summary>
        <Column(Storage:="_pa_AfspraakID", AutoSync:=System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
        Public Property pa_AfspraakID() As Integer
            Get
                Return Me._pa_AfspraakID
            End Get
            Set(ByVal value As Integer)
                ' The read-back after an insert writes the storage field directly, so it goes
                ' around this setter and raises no events.
                If ((Me._pa_AfspraakID = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_AfspraakID = value
                    Me.SendPropertyChanged("pa_AfspraakID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The second half of the key is not generated, so the caller supplies it. The same number
        ''' with a different value here is a different row.
        ''' </summary>
        <Column(Storage:="_pa_Filiaal", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
        Public Property pa_Filiaal() As Integer
            Get
                Return Me._pa_Filiaal
            End Get
            Set(ByVal value As Integer)
                If ((Me._pa_Filiaal = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_Filiaal = value
                    Me.SendPropertyChanged("pa_Filiaal")
                End If
            End Set
        End Property

        <Column(Storage:="_pa_Afgehandeld", DbType:="TinyInt NOT NULL")> _
        Public Property pa_Afgehandeld() As Byte
            Get
                Return Me._pa_Afgehandeld
            End Get
            Set(ByVal value As Byte)
                ' Byte equality is a plain numeric comparison. Setting the same number again
                ' raises nothing.
                If ((Me._pa_Afgehandeld = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_Afgehandeld = value
                    Me.SendPropertyChanged("pa_Afgehandeld")
                End If
            End Set
        End Property

        <Column(Storage:="_pa_Werkordernr", DbType:="Int NOT NULL")> _
        Public Property pa_Werkordernr() As Integer
            Get
                Return Me._pa_Werkordernr
            End Get
            Set(ByVal value As Integer)
                If ((Me._pa_Werkordernr = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_Werkordernr = value
                    Me.SendPropertyChanged("pa_Werkordernr")
                End If
            End Set
        End Property

        <Column(Storage:="_pa_Activiteitnr", DbType:="Int NOT NULL")> _
        Public Property pa_Activiteitnr() As Integer
            Get
                Return Me._pa_Activiteitnr
            End Get
            Set(ByVal value As Integer)
                If ((Me._pa_Activiteitnr = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_Activiteitnr = value
                    Me.SendPropertyChanged("pa_Activiteitnr")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column is DateTime NOT NULL, so the value must be within the SQL DateTime range on
        ''' submit.
        ''' </summary>
        <Column(Storage:="_pa_StartTijd", DbType:="DateTime NOT NULL")> _
        Public Property pa_StartTijd() As DateTime
            Get
                Return Me._pa_StartTijd
            End Get
            Set(ByVal value As DateTime)
                ' Equality is decided on ticks alone, as for the DateTime properties of
                ' Gebruikers.
                If ((Me._pa_StartTijd = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_StartTijd = value
                    Me.SendPropertyChanged("pa_StartTijd")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A plain Int column. The setter does not reject negative values.
        ''' </summary>
        <Column(Storage:="_pa_TijdsDuur", DbType:="Int NOT NULL")> _
        Public Property pa_TijdsDuur() As Integer
            Get
                Return Me._pa_TijdsDuur
            End Get
            Set(ByVal value As Integer)
                If ((Me._pa_TijdsDuur = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_TijdsDuur = value
                    Me.SendPropertyChanged("pa_TijdsDuur")
                End If
            End Set
        End Property

        <Column(Storage:="_pa_HerhalingID", DbType:="Int NOT NULL")> _
        Public Property pa_HerhalingID() As Integer
            Get
                Return Me._pa_HerhalingID
            End Get
            Set(ByVal value As Integer)
                If ((Me._pa_HerhalingID = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_HerhalingID = value
                    Me.SendPropertyChanged("pa_HerhalingID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The column is NOT NULL and CanBeNull:=False, so a new appointment needs at least an
        ''' empty string here before it is inserted.
        ''' </summary>
        <Column(Storage:="_pa_Opmerking", DbType:="NVarChar(500) NOT NULL", CanBeNull:=False)> _
        Public Property pa_Opmerking() As String
            Get
                Return Me._pa_Opmerking
            End Get
            Set(ByVal value As String)
                ' As in the other string setters, Nothing and an empty string count as different
                ' values, so changing one to the other raises both events.
                If (String.Equals(Me._pa_Opmerking, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_Opmerking = value
                    Me.SendPropertyChanged("pa_Opmerking")
                End If
            End Set
        End Property

        ''' <summary>
        ''' This nullable DateTime is Nothing on a new object. Clearing it back to Nothing is
        ''' tracked like any other change.
        ''' </summary>
        <Column(Storage:="_pa_Lock", DbType:="DateTime")> _
        Public Property pa_Lock() As DateTime?
            Get
                Return Me._pa_Lock
            End Get
            Set(ByVal value As DateTime?)
                ' Nullable Equals compares HasValue first and then the dates, so Nothing against
                ' any date is a change.
                If (Me._pa_Lock.Equals(value) = False) Then
                    Me.SendPropertyChanging()
                    Me._pa_Lock = value
                    Me.SendPropertyChanged("pa_Lock")
                End If
            End Set
        End Property

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This raises the shared, nameless argument object, only when a handler is attached.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanging()
            If (Not (Me.PropertyChangingEvent) Is Nothing) Then
                RaiseEvent PropertyChanging(Me, PlanningAfspraak.emptyChangingEventArgs)
            End If
        End Sub

        ''' <summary>
        ''' This forwards the property name so listeners can tell which column changed.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
            If (Not (Me.PropertyChangedEvent) Is Nothing) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The table has a single database-generated key and three required columns. New rows get their
    ''' key back after insert.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.PlanningActiviteit")> _
    Public Class PlanningActiviteit
        Implements INotifyPropertyChanging, INotifyPropertyChanged

        ''' <summary>
        ''' This is the same shared PropertyChanging argument object as in the other two classes,
        ''' here for PlanningActiviteit objects only.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
        Private _pact_ActiviteitID As Integer
        Private _pact_Naam As String
        Private _pact_Omschrijving As String
        Private _pact_Absentie As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This is an identity key, as with pa_AfspraakID: it is left out of the INSERT and read
        ''' back into the field after SubmitChanges through AutoSync.OnInsert.
        ''' </summary>
        <Column(Storage:="_pact_ActiviteitID", AutoSync:=System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
        Public Property pact_ActiviteitID() As Integer
            Get
                Return Me._pact_ActiviteitID
            End Get
            Set(ByVal value As Integer)
                If ((Me._pact_ActiviteitID = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pact_ActiviteitID = value
                    Me.SendPropertyChanged("pact_ActiviteitID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(25) NOT NULL, so at most 25 characters, and it must be set before insert.
        ''' </summary>
        <Column(Storage:="_pact_Naam", DbType:="VarChar(25) NOT NULL", CanBeNull:=False)> _
        Public Property pact_Naam() As String
            Get
                Return Me._pact_Naam
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._pact_Naam, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._pact_Naam = value
                    Me.SendPropertyChanged("pact_Naam")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarChar(50) NOT NULL. A new object holds Nothing here until it is assigned.
        ''' </summary>
        <Column(Storage:="_pact_Omschrijving", DbType:="VarChar(50) NOT NULL", CanBeNull:=False)> _
        Public Property pact_Omschrijving() As String
            Get
                Return Me._pact_Omschrijving
            End Get
            Set(ByVal value As String)
                If (String.Equals(Me._pact_Omschrijving, value) = False) Then
                    Me.SendPropertyChanging()
                    Me._pact_Omschrijving = value
                    Me.SendPropertyChanged("pact_Omschrijving")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Bit NOT NULL maps to Boolean and is False on a new object.
        ''' </summary>
        <Column(Storage:="_pact_Absentie", DbType:="Bit NOT NULL")> _
        Public Property pact_Absentie() As Boolean
            Get
                Return Me._pact_Absentie
            End Get
            Set(ByVal value As Boolean)
                ' Only an actual flip of the flag raises events and marks the object as changed.
                If ((Me._pact_Absentie = value) _
                            = False) Then
                    Me.SendPropertyChanging()
                    Me._pact_Absentie = value
                    Me.SendPropertyChanged("pact_Absentie")
                End If
            End Set
        End Property

        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This follows the same Overridable pattern as the other classes. Overriding it without
        ''' calling the base breaks change tracking.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanging()
            If (Not (Me.PropertyChangingEvent) Is Nothing) Then
                RaiseEvent PropertyChanging(Me, PlanningActiviteit.emptyChangingEventArgs)
            End If
        End Sub

        ''' <summary>
        ''' The square brackets only escape the identifier. They do not change what the parameter is
        ''' or how it is used.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanged(ByVal [propertyName] As String)
            If (Not (Me.PropertyChangedEvent) Is Nothing) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([propertyName]))
            End If
        End Sub
    End Class

End Namespace
