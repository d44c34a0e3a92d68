' Maps one row of the dbo.AVastGeg table onto a LINQ to SQL entity, with each public property
' fronting a private storage field. When LINQ to SQL reads a row, it fills those fields directly
' through the Storage names in the Column attributes, so loading raises no change events. After
' that, every setter compares the new value with the stored one. Only on a real change does it
' raise PropertyChanging, write the field, and then raise PropertyChanged. When the entity is
' attached to a DataContext, the change tracker listens to PropertyChanging to snapshot the
' original values, and SubmitChanges turns the columns that differ into an UPDATE keyed on cfg_ID.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace dbAutofin.Data
	<Table(Name:="dbo.AVastGeg")> _
	Public Partial Class AVastGeg
		Implements INotifyPropertyChanging, INotifyPropertyChanged

#Region "Private fields"
        ''' <summary>
        ''' Primary key storage. A new instance holds 0 here until an insert is submitted. After
        ''' that, LINQ to SQL copies the database-generated identity back into this field, so code
        ''' must not rely on this value before SubmitChanges has run.
        ''' </summary>
        Private _cfg_ID As Integer
        ''' <summary>
        ''' Short matches the SQL SmallInt range of -32768 to 32767 exactly, so any value held in
        ''' the Short fields fits its column without overflow in either direction.
        ''' </summary>
        Private _cfg_FaktuurregelsNaarAutohistorie As Short
        Private _cfg_FaktuurAnnulerenToegestaan As Boolean
        Private _cfg_Betaalwijzes As Boolean
        Private _cfg_BetaalwijzeDirectNaFaktuur As Boolean
        Private _cfg_VoorraadHistorieBijhouden As Boolean
        Private _cfg_FaktuurStatistiekBijhouden As Boolean
        Private _cfg_DagstatistiekBijhouden As Boolean
        Private _cfg_ArbeidStatistiekBijhouden As Boolean
        Private _cfg_FinVoorraadadministratie As Boolean
        ''' <summary>
        ''' Integer and SQL Int share the same 32-bit range, so the Integer fields round-trip
        ''' through the database with no narrowing or widening.
        ''' </summary>
        Private _cfg_ArtGroepArbeid As Integer
        Private _cfg_ArtArbeidGesplitst As Integer
        Private _cfg_KlantKrediettermijn As Short
        ''' <summary>
        ''' Held as Decimal rather than Double, so a value such as 2.10 is kept exactly and matches
        ''' the fixed-point column it is stored in.
        ''' </summary>
        Private _cfg_KlantKredietBepPerc As Decimal
        Private _cfg_KlantKredietBepDagen As Short
        Private _cfg_KlantBetalingsKortPerc As Decimal
        Private _cfg_KlantBetalingsKortDagen As Short
        Private _cfg_KlantDefaultFaktuurLayout As Integer
        Private _cfg_DefaultLayoutVerkMarge As Integer
        Private _cfg_DefaultLayoutInkMarge As Integer
        Private _cfg_DefaultLayoutVerkBtw As Integer
        Private _cfg_DefaultLayoutInkBtw As Integer
        Private _cfg_KlantnrEigenVoorraad As Integer
        ''' <summary>
        ''' The String fields start as Nothing on a new instance. Their columns are NOT NULL and
        ''' marked CanBeNull:=False, so each of them must be given a value before an insert is
        ''' submitted.
        ''' </summary>
        Private _cfg_HbasePathConfigIni As String
        Private _cfg_GoeOnt_Dagboek As Short
        Private _cfg_GoeOnt_TeOntvInkoopFakturen As Integer
        Private _cfg_GoeOnt_Herwaardering As Integer
        Private _cfg_VooKor_Dagboek As Short
        Private _cfg_VooKor_Verschillenrekening As Integer
        Private _cfg_DefaultLayoutAutoOrder As Integer
        Private _cfg_DefaultLayoutAutoFaktuur As Integer
        Private _cfg_AfmeldenVia As Short
        Private _cfg_BackupPath As String
        Private _cfg_BackupTemp As String
        Private _cfg_BackupComprimeren As Boolean
        Private _cfg_StandaardPathDoc As String
        Private _cfg_ExactMod As Boolean
        ''' <summary>
        ''' These three nullable fields map to nullable columns: Nothing here is written as SQL
        ''' NULL, and a NULL column is read back as Nothing. The other value-type fields cannot
        ''' express a missing value and default to 0, False or DateTime.MinValue on a new instance.
        ''' </summary>
        Private _TmsUpdate As Nullable(Of System.DateTime)
        Private _TmsCreate As Nullable(Of System.DateTime)
        Private _Uid As Nullable(Of Short)
        Private _cfg_BackupMelding As Boolean
        Private _cfg_ExportBest As Boolean
        Private _cfg_ExportPath As String
        Private _cfg_BTWPeriode As Short
        Private _cfg_KlantnrInterneFakturatie As Integer
        Private _cfg_TijdInWoVerplicht As Boolean
        Private _cfg_SluitbPerMutDatum As Boolean
        Private _cfg_ResumeBoekingsverslag As Boolean
        Private _cfg_ClieopPath As String
        Private _cfg_ClieopTestmodus As Boolean
        Private _cfg_BetaalBestandSelectieKnopPerLev As Boolean
        Private _cfg_BetaalBestandVervallenSelecteren As Boolean
        Private _cfg_InkoopMargeSysteemVerplicht As Boolean
        Private _cfg_PlanningPeriode As Integer
        ''' <summary>
        ''' Non-nullable DateTime fields start at DateTime.MinValue (year 1) on a new instance. That
        ''' lies below the earliest date the SQL Server DateTime type accepts (1753), so both must
        ''' be set before an insert is submitted.
        ''' </summary>
        Private _cfg_PlanningStartTijd As System.DateTime
        Private _cfg_PlanningEindTijd As System.DateTime
        Private _cfg_PlanningDuur As Integer
        Private _cfg_PlanningOverboekControle As Boolean
#End Region


#Region "Extensibility Method Definitions"
    Partial Private Sub OnLoaded()
    End Sub
    Partial Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    End Sub
    Partial Private Sub OnCreated()
    End Sub
#End Region

    ''' <summary>
    ''' LINQ to SQL needs this public parameterless constructor to materialize rows. It fills the
    ''' fields only after construction, through their Storage names, so anything run from here sees
    ''' the type defaults rather than column values.
    ''' </summary>
    Public Sub New()
        ' OnCreated is a partial method: with no implementing declaration the compiler drops the
        ' call, and with one it is the place to give a new entity defaults, such as the NOT NULL
        ' strings and dates. OnLoaded and OnValidate, declared above, are not called in this
        ' class; LINQ to SQL invokes them itself after a row is read and before changes are
        ' submitted.
        OnCreated()
    End Sub

    ''' <summary>
    ''' IsDbGenerated makes LINQ to SQL leave this column out of the INSERT so the server assigns
    ''' the identity. AutoSync.OnInsert then reads the new value back and stores it in _cfg_ID. As
    ''' the primary key, this column identifies the row in UPDATE and DELETE statements and in the
    ''' DataContext identity cache. LINQ to SQL does not allow the identity member of a tracked
    ''' entity to change.
    ''' </summary>
    <Column(Storage:="_cfg_ID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property cfg_ID() As Integer
        Get
            ' Reading a property returns the in-memory field and never queries the database. The
            ' value only changes when a caller assigns it or the DataContext reloads or refreshes
            ' the entity.
            Return Me._cfg_ID
        End Get
        Set(ByVal value As Integer)
            ' This guard appears in every setter. Assigning the value already held raises neither
            ' event, so the entity is not recorded as changed by that assignment. Example: with 5
            ' stored, setting 5 does nothing, while setting 6 raises both events and marks the
            ' column for the next UPDATE.
            If ((Me._cfg_ID = value) = False) Then
                ' PropertyChanging must fire while the field still holds the old value. The change
                ' tracker copies the entity's original state at that moment, and it later compares
                ' that copy with the current values to find modified columns and build the
                ' concurrency check.
                Me.SendPropertyChanging()
                ' The field is written directly rather than through the property, so this
                ' assignment cannot re-enter the setter.
                Me._cfg_ID = value
                ' The name passed must match the property name exactly, because data-binding
                ' listeners use it to decide which bound value to refresh. A mistyped string still
                ' compiles but refreshes nothing.
                Me.SendPropertyChanged("cfg_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SmallInt NOT NULL maps to a plain Short, so a loaded row can never put a NULL here, and a
    ''' new instance carries 0 until a value is set.
    ''' </summary>
    <Column(Storage:="_cfg_FaktuurregelsNaarAutohistorie", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_FaktuurregelsNaarAutohistorie() As Short
        Get
            Return Me._cfg_FaktuurregelsNaarAutohistorie
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_FaktuurregelsNaarAutohistorie = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_FaktuurregelsNaarAutohistorie = value
                Me.SendPropertyChanged("cfg_FaktuurregelsNaarAutohistorie")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Bit NOT NULL maps to Boolean: True is stored as 1 and False as 0, and a new instance starts
    ''' with False.
    ''' </summary>
    <Column(Storage:="_cfg_FaktuurAnnulerenToegestaan", DbType:="Bit NOT NULL")> _
    Public Property cfg_FaktuurAnnulerenToegestaan() As Boolean
        Get
            Return Me._cfg_FaktuurAnnulerenToegestaan
        End Get
        Set(ByVal value As Boolean)
            ' For a Boolean, the guard fires only when the flag flips. Toggling it twice before
            ' submitting raises events both times, but the final value equals the original
            ' snapshot, so LINQ to SQL sends no update for this column.
            If ((Me._cfg_FaktuurAnnulerenToegestaan = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_FaktuurAnnulerenToegestaan = value
                Me.SendPropertyChanged("cfg_FaktuurAnnulerenToegestaan")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_Betaalwijzes", DbType:="Bit NOT NULL")> _
    Public Property cfg_Betaalwijzes() As Boolean
        Get
            Return Me._cfg_Betaalwijzes
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_Betaalwijzes = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_Betaalwijzes = value
                Me.SendPropertyChanged("cfg_Betaalwijzes")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BetaalwijzeDirectNaFaktuur", DbType:="Bit NOT NULL")> _
    Public Property cfg_BetaalwijzeDirectNaFaktuur() As Boolean
        Get
            Return Me._cfg_BetaalwijzeDirectNaFaktuur
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_BetaalwijzeDirectNaFaktuur = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BetaalwijzeDirectNaFaktuur = value
                Me.SendPropertyChanged("cfg_BetaalwijzeDirectNaFaktuur")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_VoorraadHistorieBijhouden", DbType:="Bit NOT NULL")> _
    Public Property cfg_VoorraadHistorieBijhouden() As Boolean
        Get
            Return Me._cfg_VoorraadHistorieBijhouden
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_VoorraadHistorieBijhouden = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_VoorraadHistorieBijhouden = value
                Me.SendPropertyChanged("cfg_VoorraadHistorieBijhouden")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_FaktuurStatistiekBijhouden", DbType:="Bit NOT NULL")> _
    Public Property cfg_FaktuurStatistiekBijhouden() As Boolean
        Get
            Return Me._cfg_FaktuurStatistiekBijhouden
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_FaktuurStatistiekBijhouden = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_FaktuurStatistiekBijhouden = value
                Me.SendPropertyChanged("cfg_FaktuurStatistiekBijhouden")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DagstatistiekBijhouden", DbType:="Bit NOT NULL")> _
    Public Property cfg_DagstatistiekBijhouden() As Boolean
        Get
            Return Me._cfg_DagstatistiekBijhouden
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_DagstatistiekBijhouden = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DagstatistiekBijhouden = value
                Me.SendPropertyChanged("cfg_DagstatistiekBijhouden")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ArbeidStatistiekBijhouden", DbType:="Bit NOT NULL")> _
    Public Property cfg_ArbeidStatistiekBijhouden() As Boolean
        Get
            Return Me._cfg_ArbeidStatistiekBijhouden
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_ArbeidStatistiekBijhouden = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ArbeidStatistiekBijhouden = value
                Me.SendPropertyChanged("cfg_ArbeidStatistiekBijhouden")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_FinVoorraadadministratie", DbType:="Bit NOT NULL")> _
    Public Property cfg_FinVoorraadadministratie() As Boolean
        Get
            Return Me._cfg_FinVoorraadadministratie
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_FinVoorraadadministratie = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_FinVoorraadadministratie = value
                Me.SendPropertyChanged("cfg_FinVoorraadadministratie")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Integer, including 0 and negatives. The only constraint applied here
    ''' is the Int NOT NULL mapping, which an Integer always satisfies.
    ''' </summary>
    <Column(Storage:="_cfg_ArtGroepArbeid", DbType:="Int NOT NULL")> _
    Public Property cfg_ArtGroepArbeid() As Integer
        Get
            Return Me._cfg_ArtGroepArbeid
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_ArtGroepArbeid = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ArtGroepArbeid = value
                Me.SendPropertyChanged("cfg_ArtGroepArbeid")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ArtArbeidGesplitst", DbType:="Int NOT NULL")> _
    Public Property cfg_ArtArbeidGesplitst() As Integer
        Get
            Return Me._cfg_ArtArbeidGesplitst
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_ArtArbeidGesplitst = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ArtArbeidGesplitst = value
                Me.SendPropertyChanged("cfg_ArtArbeidGesplitst")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Callers holding an Integer must convert it to Short first. CShort on a value outside -32768
    ''' to 32767 throws OverflowException before this setter is ever reached.
    ''' </summary>
    <Column(Storage:="_cfg_KlantKrediettermijn", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_KlantKrediettermijn() As Short
        Get
            Return Me._cfg_KlantKrediettermijn
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_KlantKrediettermijn = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantKrediettermijn = value
                Me.SendPropertyChanged("cfg_KlantKrediettermijn")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(9,2) holds at most seven digits before the point and two after. Only two decimals
    ''' survive a round trip, so 12.345 set here is not what comes back after reloading, and a value
    ''' of 10,000,000 or more cannot be stored in the column.
    ''' </summary>
    <Column(Storage:="_cfg_KlantKredietBepPerc", DbType:="Decimal(9,2) NOT NULL")> _
    Public Property cfg_KlantKredietBepPerc() As Decimal
        Get
            Return Me._cfg_KlantKredietBepPerc
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores trailing zeros. With 1.50 stored, setting 1.5 compares
            ' equal, raises no events and leaves 1.50 in the field.
            If ((Me._cfg_KlantKredietBepPerc = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantKredietBepPerc = value
                Me.SendPropertyChanged("cfg_KlantKredietBepPerc")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_KlantKredietBepDagen", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_KlantKredietBepDagen() As Short
        Get
            Return Me._cfg_KlantKredietBepDagen
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_KlantKredietBepDagen = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantKredietBepDagen = value
                Me.SendPropertyChanged("cfg_KlantKredietBepDagen")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_KlantBetalingsKortPerc", DbType:="Decimal(9,2) NOT NULL")> _
    Public Property cfg_KlantBetalingsKortPerc() As Decimal
        Get
            Return Me._cfg_KlantBetalingsKortPerc
        End Get
        Set(ByVal value As Decimal)
            If ((Me._cfg_KlantBetalingsKortPerc = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantBetalingsKortPerc = value
                Me.SendPropertyChanged("cfg_KlantBetalingsKortPerc")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_KlantBetalingsKortDagen", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_KlantBetalingsKortDagen() As Short
        Get
            Return Me._cfg_KlantBetalingsKortDagen
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_KlantBetalingsKortDagen = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantBetalingsKortDagen = value
                Me.SendPropertyChanged("cfg_KlantBetalingsKortDagen")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_KlantDefaultFaktuurLayout", DbType:="Int NOT NULL")> _
    Public Property cfg_KlantDefaultFaktuurLayout() As Integer
        Get
            Return Me._cfg_KlantDefaultFaktuurLayout
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_KlantDefaultFaktuurLayout = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantDefaultFaktuurLayout = value
                Me.SendPropertyChanged("cfg_KlantDefaultFaktuurLayout")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DefaultLayoutVerkMarge", DbType:="Int NOT NULL")> _
    Public Property cfg_DefaultLayoutVerkMarge() As Integer
        Get
            Return Me._cfg_DefaultLayoutVerkMarge
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_DefaultLayoutVerkMarge = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DefaultLayoutVerkMarge = value
                Me.SendPropertyChanged("cfg_DefaultLayoutVerkMarge")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DefaultLayoutInkMarge", DbType:="Int NOT NULL")> _
    Public Property cfg_DefaultLayoutInkMarge() As Integer
        Get
            Return Me._cfg_DefaultLayoutInkMarge
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_DefaultLayoutInkMarge = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DefaultLayoutInkMarge = value
                Me.SendPropertyChanged("cfg_DefaultLayoutInkMarge")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DefaultLayoutVerkBtw", DbType:="Int NOT NULL")> _
    Public Property cfg_DefaultLayoutVerkBtw() As Integer
        Get
            Return Me._cfg_DefaultLayoutVerkBtw
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_DefaultLayoutVerkBtw = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DefaultLayoutVerkBtw = value
                Me.SendPropertyChanged("cfg_DefaultLayoutVerkBtw")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DefaultLayoutInkBtw", DbType:="Int NOT NULL")> _
    Public Property cfg_DefaultLayoutInkBtw() As Integer
        Get
            Return Me._cfg_DefaultLayoutInkBtw
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_DefaultLayoutInkBtw = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DefaultLayoutInkBtw = value
                Me.SendPropertyChanged("cfg_DefaultLayoutInkBtw")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_KlantnrEigenVoorraad", DbType:="Int NOT NULL")> _
    Public Property cfg_KlantnrEigenVoorraad() As Integer
        Get
            Return Me._cfg_KlantnrEigenVoorraad
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_KlantnrEigenVoorraad = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantnrEigenVoorraad = value
                Me.SendPropertyChanged("cfg_KlantnrEigenVoorraad")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VarChar(150) is non-Unicode and length-limited. The setter accepts a longer string, but SQL
    ''' Server rejects the INSERT or UPDATE at SubmitChanges when it exceeds 150 characters, and
    ''' characters outside the column's code page may not survive the round trip.
    ''' </summary>
    <Column(Storage:="_cfg_HbasePathConfigIni", DbType:="VarChar(150) NOT NULL", CanBeNull:=False)> _
    Public Property cfg_HbasePathConfigIni() As String
        Get
            Return Me._cfg_HbasePathConfigIni
        End Get
        Set(ByVal value As String)
            ' Strings are compared with the shared String.Equals, which treats two Nothing values
            ' as equal and Nothing versus any string as different. That lets this guard work while
            ' the field is still Nothing on a new instance. The comparison is ordinal and
            ' case-sensitive, so replacing "a" with "A" counts as a change.
            If (String.Equals(Me._cfg_HbasePathConfigIni, value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_HbasePathConfigIni = value
                Me.SendPropertyChanged("cfg_HbasePathConfigIni")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_GoeOnt_Dagboek", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_GoeOnt_Dagboek() As Short
        Get
            Return Me._cfg_GoeOnt_Dagboek
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_GoeOnt_Dagboek = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_GoeOnt_Dagboek = value
                Me.SendPropertyChanged("cfg_GoeOnt_Dagboek")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_GoeOnt_TeOntvInkoopFakturen", DbType:="Int NOT NULL")> _
    Public Property cfg_GoeOnt_TeOntvInkoopFakturen() As Integer
        Get
            Return Me._cfg_GoeOnt_TeOntvInkoopFakturen
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_GoeOnt_TeOntvInkoopFakturen = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_GoeOnt_TeOntvInkoopFakturen = value
                Me.SendPropertyChanged("cfg_GoeOnt_TeOntvInkoopFakturen")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_GoeOnt_Herwaardering", DbType:="Int NOT NULL")> _
    Public Property cfg_GoeOnt_Herwaardering() As Integer
        Get
            Return Me._cfg_GoeOnt_Herwaardering
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_GoeOnt_Herwaardering = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_GoeOnt_Herwaardering = value
                Me.SendPropertyChanged("cfg_GoeOnt_Herwaardering")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_VooKor_Dagboek", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_VooKor_Dagboek() As Short
        Get
            Return Me._cfg_VooKor_Dagboek
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_VooKor_Dagboek = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_VooKor_Dagboek = value
                Me.SendPropertyChanged("cfg_VooKor_Dagboek")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_VooKor_Verschillenrekening", DbType:="Int NOT NULL")> _
    Public Property cfg_VooKor_Verschillenrekening() As Integer
        Get
            Return Me._cfg_VooKor_Verschillenrekening
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_VooKor_Verschillenrekening = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_VooKor_Verschillenrekening = value
                Me.SendPropertyChanged("cfg_VooKor_Verschillenrekening")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DefaultLayoutAutoOrder", DbType:="Int NOT NULL")> _
    Public Property cfg_DefaultLayoutAutoOrder() As Integer
        Get
            Return Me._cfg_DefaultLayoutAutoOrder
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_DefaultLayoutAutoOrder = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DefaultLayoutAutoOrder = value
                Me.SendPropertyChanged("cfg_DefaultLayoutAutoOrder")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_DefaultLayoutAutoFaktuur", DbType:="Int NOT NULL")> _
    Public Property cfg_DefaultLayoutAutoFaktuur() As Integer
        Get
            Return Me._cfg_DefaultLayoutAutoFaktuur
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_DefaultLayoutAutoFaktuur = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_DefaultLayoutAutoFaktuur = value
                Me.SendPropertyChanged("cfg_DefaultLayoutAutoFaktuur")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_AfmeldenVia", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_AfmeldenVia() As Short
        Get
            Return Me._cfg_AfmeldenVia
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_AfmeldenVia = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_AfmeldenVia = value
                Me.SendPropertyChanged("cfg_AfmeldenVia")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same rules apply as for the 150-character column, but the limit here is 100 characters.
    ''' A 101-character value passes the setter and only fails when the change is submitted.
    ''' </summary>
    <Column(Storage:="_cfg_BackupPath", DbType:="VarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property cfg_BackupPath() As String
        Get
            Return Me._cfg_BackupPath
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._cfg_BackupPath, value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BackupPath = value
                Me.SendPropertyChanged("cfg_BackupPath")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BackupTemp", DbType:="VarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property cfg_BackupTemp() As String
        Get
            Return Me._cfg_BackupTemp
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._cfg_BackupTemp, value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BackupTemp = value
                Me.SendPropertyChanged("cfg_BackupTemp")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BackupComprimeren", DbType:="Bit NOT NULL")> _
    Public Property cfg_BackupComprimeren() As Boolean
        Get
            Return Me._cfg_BackupComprimeren
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_BackupComprimeren = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BackupComprimeren = value
                Me.SendPropertyChanged("cfg_BackupComprimeren")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_StandaardPathDoc", DbType:="VarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property cfg_StandaardPathDoc() As String
        Get
            Return Me._cfg_StandaardPathDoc
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._cfg_StandaardPathDoc, value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_StandaardPathDoc = value
                Me.SendPropertyChanged("cfg_StandaardPathDoc")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ExactMod", DbType:="Bit NOT NULL")> _
    Public Property cfg_ExactMod() As Boolean
        Get
            Return Me._cfg_ExactMod
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_ExactMod = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ExactMod = value
                Me.SendPropertyChanged("cfg_ExactMod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never leaves this column out of the optimistic concurrency check. When LINQ to
    ''' SQL builds an UPDATE, it compares the original values only of columns without this setting
    ''' in its WHERE clause. A change another user made to this column therefore does not cause a
    ''' ChangeConflictException.
    ''' </summary>
    <Column(Storage:="_TmsUpdate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property TmsUpdate() As Nullable(Of System.DateTime)
        Get
            Return Me._TmsUpdate
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            ' Nullable Equals returns True when both sides are Nothing or both hold the same
            ' value, and False when only one has a value, so clearing a set timestamp to Nothing
            ' raises the events. The = operator would not do here: on nullables it yields Nothing
            ' when either side is Nothing, and the If would treat that as False and skip the
            ' update.
            If (Me._TmsUpdate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TmsUpdate = value
                Me.SendPropertyChanged("TmsUpdate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also excluded from concurrency checks. This class does not fill this field itself, so a new
    ''' instance keeps Nothing until a caller sets it, and after a load it holds whatever the row
    ''' contains.
    ''' </summary>
    <Column(Storage:="_TmsCreate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property TmsCreate() As Nullable(Of System.DateTime)
        Get
            Return Me._TmsCreate
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            If (Me._TmsCreate.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._TmsCreate = value
                Me.SendPropertyChanged("TmsCreate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps to a nullable SmallInt, so a NULL column loads as Nothing. Callers must test HasValue
    ''' before reading Value, or an InvalidOperationException follows.
    ''' </summary>
    <Column(Storage:="_Uid", DbType:="SmallInt", UpdateCheck:=UpdateCheck.Never)> _
    Public Property Uid() As Nullable(Of Short)
        Get
            Return Me._Uid
        End Get
        Set(ByVal value As Nullable(Of Short))
            If (Me._Uid.Equals(value) = False) Then
                Me.SendPropertyChanging()
                Me._Uid = value
                Me.SendPropertyChanged("Uid")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BackupMelding", DbType:="Bit NOT NULL")> _
    Public Property cfg_BackupMelding() As Boolean
        Get
            Return Me._cfg_BackupMelding
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_BackupMelding = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BackupMelding = value
                Me.SendPropertyChanged("cfg_BackupMelding")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ExportBest", DbType:="Bit NOT NULL")> _
    Public Property cfg_ExportBest() As Boolean
        Get
            Return Me._cfg_ExportBest
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_ExportBest = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ExportBest = value
                Me.SendPropertyChanged("cfg_ExportBest")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ExportPath", DbType:="VarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property cfg_ExportPath() As String
        Get
            Return Me._cfg_ExportPath
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._cfg_ExportPath, value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ExportPath = value
                Me.SendPropertyChanged("cfg_ExportPath")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BTWPeriode", DbType:="SmallInt NOT NULL")> _
    Public Property cfg_BTWPeriode() As Short
        Get
            Return Me._cfg_BTWPeriode
        End Get
        Set(ByVal value As Short)
            If ((Me._cfg_BTWPeriode = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BTWPeriode = value
                Me.SendPropertyChanged("cfg_BTWPeriode")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_KlantnrInterneFakturatie", DbType:="Int NOT NULL")> _
    Public Property cfg_KlantnrInterneFakturatie() As Integer
        Get
            Return Me._cfg_KlantnrInterneFakturatie
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_KlantnrInterneFakturatie = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_KlantnrInterneFakturatie = value
                Me.SendPropertyChanged("cfg_KlantnrInterneFakturatie")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_TijdInWoVerplicht", DbType:="Bit NOT NULL")> _
    Public Property cfg_TijdInWoVerplicht() As Boolean
        Get
            Return Me._cfg_TijdInWoVerplicht
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_TijdInWoVerplicht = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_TijdInWoVerplicht = value
                Me.SendPropertyChanged("cfg_TijdInWoVerplicht")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_SluitbPerMutDatum", DbType:="Bit NOT NULL")> _
    Public Property cfg_SluitbPerMutDatum() As Boolean
        Get
            Return Me._cfg_SluitbPerMutDatum
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_SluitbPerMutDatum = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_SluitbPerMutDatum = value
                Me.SendPropertyChanged("cfg_SluitbPerMutDatum")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ResumeBoekingsverslag", DbType:="Bit NOT NULL")> _
    Public Property cfg_ResumeBoekingsverslag() As Boolean
        Get
            Return Me._cfg_ResumeBoekingsverslag
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_ResumeBoekingsverslag = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ResumeBoekingsverslag = value
                Me.SendPropertyChanged("cfg_ResumeBoekingsverslag")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ClieopPath", DbType:="VarChar(100) NOT NULL", CanBeNull:=False)> _
    Public Property cfg_ClieopPath() As String
        Get
            Return Me._cfg_ClieopPath
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._cfg_ClieopPath, value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ClieopPath = value
                Me.SendPropertyChanged("cfg_ClieopPath")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_ClieopTestmodus", DbType:="Bit NOT NULL")> _
    Public Property cfg_ClieopTestmodus() As Boolean
        Get
            Return Me._cfg_ClieopTestmodus
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_ClieopTestmodus = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_ClieopTestmodus = value
                Me.SendPropertyChanged("cfg_ClieopTestmodus")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BetaalBestandSelectieKnopPerLev", DbType:="Bit NOT NULL")> _
    Public Property cfg_BetaalBestandSelectieKnopPerLev() As Boolean
        Get
            Return Me._cfg_BetaalBestandSelectieKnopPerLev
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_BetaalBestandSelectieKnopPerLev = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BetaalBestandSelectieKnopPerLev = value
                Me.SendPropertyChanged("cfg_BetaalBestandSelectieKnopPerLev")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_BetaalBestandVervallenSelecteren", DbType:="Bit NOT NULL")> _
    Public Property cfg_BetaalBestandVervallenSelecteren() As Boolean
        Get
            Return Me._cfg_BetaalBestandVervallenSelecteren
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_BetaalBestandVervallenSelecteren = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_BetaalBestandVervallenSelecteren = value
                Me.SendPropertyChanged("cfg_BetaalBestandVervallenSelecteren")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_InkoopMargeSysteemVerplicht", DbType:="Bit NOT NULL")> _
    Public Property cfg_InkoopMargeSysteemVerplicht() As Boolean
        Get
            Return Me._cfg_InkoopMargeSysteemVerplicht
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_InkoopMargeSysteemVerplicht = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_InkoopMargeSysteemVerplicht = value
                Me.SendPropertyChanged("cfg_InkoopMargeSysteemVerplicht")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_PlanningPeriode", DbType:="Int NOT NULL")> _
    Public Property cfg_PlanningPeriode() As Integer
        Get
            Return Me._cfg_PlanningPeriode
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_PlanningPeriode = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_PlanningPeriode = value
                Me.SendPropertyChanged("cfg_PlanningPeriode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime NOT NULL stores both date and time of day. The SQL Server DateTime type keeps time
    ''' only in steps of about 3.33 milliseconds, so a value with finer milliseconds can come back
    ''' slightly different after a round trip.
    ''' </summary>
    <Column(Storage:="_cfg_PlanningStartTijd", DbType:="DateTime NOT NULL")> _
    Public Property cfg_PlanningStartTijd() As System.DateTime
        Get
            Return Me._cfg_PlanningStartTijd
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime equality compares ticks only and ignores Kind. A local value and a UTC
            ' value with the same ticks count as equal, so switching between them raises no events
            ' and is not saved.
            If ((Me._cfg_PlanningStartTijd = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_PlanningStartTijd = value
                Me.SendPropertyChanged("cfg_PlanningStartTijd")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_PlanningEindTijd", DbType:="DateTime NOT NULL")> _
    Public Property cfg_PlanningEindTijd() As System.DateTime
        Get
            Return Me._cfg_PlanningEindTijd
        End Get
        Set(ByVal value As System.DateTime)
            If ((Me._cfg_PlanningEindTijd = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_PlanningEindTijd = value
                Me.SendPropertyChanged("cfg_PlanningEindTijd")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_PlanningDuur", DbType:="Int NOT NULL")> _
    Public Property cfg_PlanningDuur() As Integer
        Get
            Return Me._cfg_PlanningDuur
        End Get
        Set(ByVal value As Integer)
            If ((Me._cfg_PlanningDuur = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_PlanningDuur = value
                Me.SendPropertyChanged("cfg_PlanningDuur")
            End If
        End Set
    End Property

    <Column(Storage:="_cfg_PlanningOverboekControle", DbType:="Bit NOT NULL")> _
    Public Property cfg_PlanningOverboekControle() As Boolean
        Get
            Return Me._cfg_PlanningOverboekControle
        End Get
        Set(ByVal value As Boolean)
            If ((Me._cfg_PlanningOverboekControle = value) = False) Then
                Me.SendPropertyChanging()
                Me._cfg_PlanningOverboekControle = value
                Me.SendPropertyChanged("cfg_PlanningOverboekControle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised before a field changes, with an empty property name. The LINQ to SQL change tracker
    ''' subscribes to it for attached entities, so it records original values on first change
    ''' instead of copying every entity up front.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' Raised after a field changes and carries the property's name, so bound controls and other
    ''' listeners can react to the specific column.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' One shared instance serves every PropertyChanging raise of every AVastGeg, saving an
    ''' allocation per assignment. The empty name signals that the entity is about to change without
    ''' naming a property. That is enough for the tracker, which snapshots the whole entity.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Overridable so a derived class can add behaviour. An override must still raise the event;
    ''' otherwise the change tracker never records the original values, and the modification may not
    ''' reach SubmitChanges.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden backing delegate Visual Basic creates for the event.
        ' It is Nothing while no handler is attached, so this test skips the raise when nothing
        ' listens.
        If ((Not (Me.PropertyChangingEvent) Is Nothing)) Then
            ' Me is passed as sender, so a single handler can serve many entities and tell them
            ' apart.
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Each setter calls this after writing its field, so a handler that reads the property sees
    ''' the new value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)) Then
            ' A new args object is created per call because the property name differs by property,
            ' unlike the shared changing args that carry no name.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
End Namespace
