Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel


Namespace dbAutofin.Data

    <Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.View_PlanningAfspraak")>  _
    Public Class View_PlanningAfspraak
        
        Private _vpa_AfspraakID As Integer
        
        Private _vpa_Afgehandeld As Byte
        
        Private _vpa_Werkordernr As Integer
        
        Private _vpa_StartTijd As Date
        
        Private _vpa_Tijdsduur As Integer
        
        Private _vpa_EindTijd As System.Nullable(Of Date)
        
        Private _vpa_OpmerkingAlgemeen As String
        
        Private _vpa_OpmerkingMonteur As String
        
        Private _vpa_Filiaalnr As Integer
        
        Private _vpa_MonteurID As Integer
        
        Private _vpa_MonteurNaam As String
        
        Private _vpa_MonteurKleurCode As String
        
        Private _vpa_IsMonteur As Boolean
        
        Private _vpa_Kenteken As String
        
        Private _vpa_Automerk As String
        
        Private _vpa_Autotype As String
        
        Private _vpa_AutoKleur As String
        
        Private _vpa_Klantnaam As String
        
        Private _vpa_Lock As System.Nullable(Of Date)
        
        Private _vpa_HerhalingID As Integer
        
        Private _vpa_ActiviteitID As System.Nullable(Of Integer)
        
        Private _vpa_ActiviteitNaam As String
        
        Private _vpa_ActiviteitOmschrijving As String
        
        Private _vpa_ActiviteitAbsentie As System.Nullable(Of Boolean)
        
        Public Sub New()
            MyBase.New
        End Sub
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_AfspraakID", DbType:="Int NOT NULL")>  _
        Public Property vpa_AfspraakID() As Integer
            Get
                Return Me._vpa_AfspraakID
            End Get
            Set
                If ((Me._vpa_AfspraakID = value)  _
                            = false) Then
                    Me._vpa_AfspraakID = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Afgehandeld", DbType:="TinyInt NOT NULL")>  _
        Public Property vpa_Afgehandeld() As Byte
            Get
                Return Me._vpa_Afgehandeld
            End Get
            Set
                If ((Me._vpa_Afgehandeld = value)  _
                            = false) Then
                    Me._vpa_Afgehandeld = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Werkordernr", DbType:="Int NOT NULL")>  _
        Public Property vpa_Werkordernr() As Integer
            Get
                Return Me._vpa_Werkordernr
            End Get
            Set
                If ((Me._vpa_Werkordernr = value)  _
                            = false) Then
                    Me._vpa_Werkordernr = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_StartTijd", DbType:="DateTime NOT NULL")>  _
        Public Property vpa_StartTijd() As Date
            Get
                Return Me._vpa_StartTijd
            End Get
            Set
                If ((Me._vpa_StartTijd = value)  _
                            = false) Then
                    Me._vpa_StartTijd = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Tijdsduur", DbType:="Int NOT NULL")>  _
        Public Property vpa_Tijdsduur() As Integer
            Get
                Return Me._vpa_Tijdsduur
            End Get
            Set
                If ((Me._vpa_Tijdsduur = value)  _
                            = false) Then
                    Me._vpa_Tijdsduur = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_EindTijd", DbType:="DateTime")>  _
        Public Property vpa_EindTijd() As System.Nullable(Of Date)
            Get
                Return Me._vpa_EindTijd
            End Get
            Set
                If (Me._vpa_EindTijd.Equals(value) = false) Then
                    Me._vpa_EindTijd = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_OpmerkingAlgemeen", DbType:="NVarChar(500) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_OpmerkingAlgemeen() As String
            Get
                Return Me._vpa_OpmerkingAlgemeen
            End Get
            Set
                If (String.Equals(Me._vpa_OpmerkingAlgemeen, value) = false) Then
                    Me._vpa_OpmerkingAlgemeen = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_OpmerkingMonteur", DbType:="VarChar(500) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_OpmerkingMonteur() As String
            Get
                Return Me._vpa_OpmerkingMonteur
            End Get
            Set
                If (String.Equals(Me._vpa_OpmerkingMonteur, value) = false) Then
                    Me._vpa_OpmerkingMonteur = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Filiaalnr", DbType:="Int NOT NULL")>  _
        Public Property vpa_Filiaalnr() As Integer
            Get
                Return Me._vpa_Filiaalnr
            End Get
            Set
                If ((Me._vpa_Filiaalnr = value)  _
                            = false) Then
                    Me._vpa_Filiaalnr = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_MonteurID", DbType:="Int NOT NULL")>  _
        Public Property vpa_MonteurID() As Integer
            Get
                Return Me._vpa_MonteurID
            End Get
            Set
                If ((Me._vpa_MonteurID = value)  _
                            = false) Then
                    Me._vpa_MonteurID = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_MonteurNaam", DbType:="VarChar(25) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_MonteurNaam() As String
            Get
                Return Me._vpa_MonteurNaam
            End Get
            Set
                If (String.Equals(Me._vpa_MonteurNaam, value) = false) Then
                    Me._vpa_MonteurNaam = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_MonteurKleurCode", DbType:="VarChar(15) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_MonteurKleurCode() As String
            Get
                Return Me._vpa_MonteurKleurCode
            End Get
            Set
                If (String.Equals(Me._vpa_MonteurKleurCode, value) = false) Then
                    Me._vpa_MonteurKleurCode = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_IsMonteur", DbType:="Bit NOT NULL")>  _
        Public Property vpa_IsMonteur() As Boolean
            Get
                Return Me._vpa_IsMonteur
            End Get
            Set
                If ((Me._vpa_IsMonteur = value)  _
                            = false) Then
                    Me._vpa_IsMonteur = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Kenteken", DbType:="VarChar(8) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_Kenteken() As String
            Get
                Return Me._vpa_Kenteken
            End Get
            Set
                If (String.Equals(Me._vpa_Kenteken, value) = false) Then
                    Me._vpa_Kenteken = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Automerk", DbType:="VarChar(16) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_Automerk() As String
            Get
                Return Me._vpa_Automerk
            End Get
            Set
                If (String.Equals(Me._vpa_Automerk, value) = false) Then
                    Me._vpa_Automerk = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Autotype", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_Autotype() As String
            Get
                Return Me._vpa_Autotype
            End Get
            Set
                If (String.Equals(Me._vpa_Autotype, value) = false) Then
                    Me._vpa_Autotype = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_AutoKleur", DbType:="VarChar(16) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_AutoKleur() As String
            Get
                Return Me._vpa_AutoKleur
            End Get
            Set
                If (String.Equals(Me._vpa_AutoKleur, value) = false) Then
                    Me._vpa_AutoKleur = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Klantnaam", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property vpa_Klantnaam() As String
            Get
                Return Me._vpa_Klantnaam
            End Get
            Set
                If (String.Equals(Me._vpa_Klantnaam, value) = false) Then
                    Me._vpa_Klantnaam = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_Lock", DbType:="DateTime")>  _
        Public Property vpa_Lock() As System.Nullable(Of Date)
            Get
                Return Me._vpa_Lock
            End Get
            Set
                If (Me._vpa_Lock.Equals(value) = false) Then
                    Me._vpa_Lock = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_HerhalingID", DbType:="Int NOT NULL")>  _
        Public Property vpa_HerhalingID() As Integer
            Get
                Return Me._vpa_HerhalingID
            End Get
            Set
                If ((Me._vpa_HerhalingID = value)  _
                            = false) Then
                    Me._vpa_HerhalingID = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_ActiviteitID", DbType:="Int")>  _
        Public Property vpa_ActiviteitID() As System.Nullable(Of Integer)
            Get
                Return Me._vpa_ActiviteitID
            End Get
            Set
                If (Me._vpa_ActiviteitID.Equals(value) = false) Then
                    Me._vpa_ActiviteitID = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_ActiviteitNaam", DbType:="VarChar(10)")>  _
        Public Property vpa_ActiviteitNaam() As String
            Get
                Return Me._vpa_ActiviteitNaam
            End Get
            Set
                If (String.Equals(Me._vpa_ActiviteitNaam, value) = false) Then
                    Me._vpa_ActiviteitNaam = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_ActiviteitOmschrijving", DbType:="VarChar(50)")>  _
        Public Property vpa_ActiviteitOmschrijving() As String
            Get
                Return Me._vpa_ActiviteitOmschrijving
            End Get
            Set
                If (String.Equals(Me._vpa_ActiviteitOmschrijving, value) = false) Then
                    Me._vpa_ActiviteitOmschrijving = value
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_vpa_ActiviteitAbsentie", DbType:="Bit")>  _
        Public Property vpa_ActiviteitAbsentie() As System.Nullable(Of Boolean)
            Get
                Return Me._vpa_ActiviteitAbsentie
            End Get
            Set
                If (Me._vpa_ActiviteitAbsentie.Equals(value) = false) Then
                    Me._vpa_ActiviteitAbsentie = value
                End If
            End Set
        End Property
    End Class
    
    <Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.PlanningHerhaling")>  _
    Public Class PlanningHerhaling
        Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
        
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
        
        Private _her_HerhaalID As Integer
        
        Private _her_PerPeriode As Byte
        
        Private _her_Periode As Short
        
        Private _her_OpMaandag As Boolean
        
        Private _her_OpDinsdag As Boolean
        
        Private _her_OpWoensdag As Boolean
        
        Private _her_OpDonderdag As Boolean
        
        Private _her_OpVrijdag As Boolean
        
        Private _her_OpZaterdag As Boolean
        
        Private _her_OpZondag As Boolean
        
        Private _her_IedereZoveelste As Byte
        
        Private _her_EindDatum As Date
        
        Public Sub New()
            MyBase.New
        End Sub
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_HerhaalID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
        Public Property her_HerhaalID() As Integer
            Get
                Return Me._her_HerhaalID
            End Get
            Set
                If ((Me._her_HerhaalID = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_HerhaalID = value
                    Me.SendPropertyChanged("her_HerhaalID")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_PerPeriode", DbType:="TinyInt NOT NULL")>  _
        Public Property her_PerPeriode() As Byte
            Get
                Return Me._her_PerPeriode
            End Get
            Set
                If ((Me._her_PerPeriode = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_PerPeriode = value
                    Me.SendPropertyChanged("her_PerPeriode")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_Periode", DbType:="SmallInt NOT NULL")>  _
        Public Property her_Periode() As Short
            Get
                Return Me._her_Periode
            End Get
            Set
                If ((Me._her_Periode = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_Periode = value
                    Me.SendPropertyChanged("her_Periode")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpMaandag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpMaandag() As Boolean
            Get
                Return Me._her_OpMaandag
            End Get
            Set
                If ((Me._her_OpMaandag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpMaandag = value
                    Me.SendPropertyChanged("her_OpMaandag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpDinsdag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpDinsdag() As Boolean
            Get
                Return Me._her_OpDinsdag
            End Get
            Set
                If ((Me._her_OpDinsdag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpDinsdag = value
                    Me.SendPropertyChanged("her_OpDinsdag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpWoensdag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpWoensdag() As Boolean
            Get
                Return Me._her_OpWoensdag
            End Get
            Set
                If ((Me._her_OpWoensdag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpWoensdag = value
                    Me.SendPropertyChanged("her_OpWoensdag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpDonderdag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpDonderdag() As Boolean
            Get
                Return Me._her_OpDonderdag
            End Get
            Set
                If ((Me._her_OpDonderdag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpDonderdag = value
                    Me.SendPropertyChanged("her_OpDonderdag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpVrijdag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpVrijdag() As Boolean
            Get
                Return Me._her_OpVrijdag
            End Get
            Set
                If ((Me._her_OpVrijdag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpVrijdag = value
                    Me.SendPropertyChanged("her_OpVrijdag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpZaterdag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpZaterdag() As Boolean
            Get
                Return Me._her_OpZaterdag
            End Get
            Set
                If ((Me._her_OpZaterdag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpZaterdag = value
                    Me.SendPropertyChanged("her_OpZaterdag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_OpZondag", DbType:="Bit NOT NULL")>  _
        Public Property her_OpZondag() As Boolean
            Get
                Return Me._her_OpZondag
            End Get
            Set
                If ((Me._her_OpZondag = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_OpZondag = value
                    Me.SendPropertyChanged("her_OpZondag")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_IedereZoveelste", DbType:="TinyInt NOT NULL")>  _
        Public Property her_IedereZoveelste() As Byte
            Get
                Return Me._her_IedereZoveelste
            End Get
            Set
                If ((Me._her_IedereZoveelste = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_IedereZoveelste = value
                    Me.SendPropertyChanged("her_IedereZoveelste")
                End If
            End Set
        End Property
        
        <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_her_EindDatum", DbType:="DateTime NOT NULL")>  _
        Public Property her_EindDatum() As Date
            Get
                Return Me._her_EindDatum
            End Get
            Set
                If ((Me._her_EindDatum = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._her_EindDatum = value
                    Me.SendPropertyChanged("her_EindDatum")
                End If
            End Set
        End Property
        
        Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
        
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        Protected Overridable Sub SendPropertyChanging()
            If ((Me.PropertyChangingEvent Is Nothing)  _
                        = false) Then
                RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
            End If
        End Sub
        
        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
            If ((Me.PropertyChangedEvent Is Nothing)  _
                        = false) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
