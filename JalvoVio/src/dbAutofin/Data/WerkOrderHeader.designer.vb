Namespace dbAutofin.Data
	
	<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.WerkOrderHeader")>  _
	Public Class WerkOrderHeader
		Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
		
		Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
		
		Private _woh_Filiaalnr As Integer
		
		Private _woh_Ordernr As Integer
		
		Private _woh_Kenteken As String
		
		Private _woh_Automerk As String
		
		Private _woh_Autotype As String
		
		Private _woh_KMStand As Integer
		
		Private _woh_Chassisnummer As String
		
		Private _woh_Klantnr As Integer
		
		Private _woh_Klantnaam As String
		
		Private _woh_Straat As String
		
		Private _woh_PC_Woonpl As String
		
		Private _woh_Telnr As String
		
		Private _woh_ReferentieKlant As String
		
		Private _woh_Krediettermijn As Integer
		
		Private _woh_Faktuurkorting As Decimal
		
		Private _woh_Orderdatum As System.Nullable(Of Date)
		
		Private _woh_LaatsteMutatiedatum As System.Nullable(Of Date)
		
		Private _woh_TotaalbedragExclBtw As Decimal
		
		Private _woh_Status As Integer
		
		Private _woh_Verrichting1 As String
		
		Private _woh_Verrichting2 As String
		
		Private _woh_Verrichting3 As String
		
		Private _woh_Monteurnr As Integer
		
		Private _woh_BTW_ber As Boolean
		
		Private _woh_Passant As Boolean
		
		Private _woh_FaktInSerie As Boolean
		
		Private _woh_HBaseMerk As String
		
		Private _woh_HBaseType As Integer
		
		Private _woh_PlanDatumTijd As Date
		
		Private _woh_GarantieIntern As Boolean
		
		Private _woh_GeplandeTijd As Short
		
		Private _woh_BestedeTijd As Short
		
		Private _woh_Soort As Short
		
		Private _woh_ROBWerkopdrachtnummer As Integer
		
		Private _TmsUpdate As System.Nullable(Of Date)
		
		Private _TmsCreate As System.Nullable(Of Date)
		
		Private _Uid As System.Nullable(Of Short)
		
		Public Sub New()
			MyBase.New
		End Sub
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Filiaalnr", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
		Public Property woh_Filiaalnr() As Integer
			Get
				Return Me._woh_Filiaalnr
			End Get
			Set
				If ((Me._woh_Filiaalnr = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Filiaalnr = value
					Me.SendPropertyChanged("woh_Filiaalnr")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Ordernr", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
		Public Property woh_Ordernr() As Integer
			Get
				Return Me._woh_Ordernr
			End Get
			Set
				If ((Me._woh_Ordernr = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Ordernr = value
					Me.SendPropertyChanged("woh_Ordernr")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Kenteken", DbType:="VarChar(8) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Kenteken() As String
			Get
				Return Me._woh_Kenteken
			End Get
			Set
				If (String.Equals(Me._woh_Kenteken, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Kenteken = value
					Me.SendPropertyChanged("woh_Kenteken")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Automerk", DbType:="VarChar(25) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Automerk() As String
			Get
				Return Me._woh_Automerk
			End Get
			Set
				If (String.Equals(Me._woh_Automerk, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Automerk = value
					Me.SendPropertyChanged("woh_Automerk")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Autotype", DbType:="VarChar(25) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Autotype() As String
			Get
				Return Me._woh_Autotype
			End Get
			Set
				If (String.Equals(Me._woh_Autotype, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Autotype = value
					Me.SendPropertyChanged("woh_Autotype")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_KMStand", DbType:="Int NOT NULL")>  _
		Public Property woh_KMStand() As Integer
			Get
				Return Me._woh_KMStand
			End Get
			Set
				If ((Me._woh_KMStand = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_KMStand = value
					Me.SendPropertyChanged("woh_KMStand")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Chassisnummer", DbType:="VarChar(60) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Chassisnummer() As String
			Get
				Return Me._woh_Chassisnummer
			End Get
			Set
				If (String.Equals(Me._woh_Chassisnummer, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Chassisnummer = value
					Me.SendPropertyChanged("woh_Chassisnummer")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Klantnr", DbType:="Int NOT NULL")>  _
		Public Property woh_Klantnr() As Integer
			Get
				Return Me._woh_Klantnr
			End Get
			Set
				If ((Me._woh_Klantnr = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Klantnr = value
					Me.SendPropertyChanged("woh_Klantnr")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Klantnaam", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Klantnaam() As String
			Get
				Return Me._woh_Klantnaam
			End Get
			Set
				If (String.Equals(Me._woh_Klantnaam, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Klantnaam = value
					Me.SendPropertyChanged("woh_Klantnaam")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Straat", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Straat() As String
			Get
				Return Me._woh_Straat
			End Get
			Set
				If (String.Equals(Me._woh_Straat, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Straat = value
					Me.SendPropertyChanged("woh_Straat")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_PC_Woonpl", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_PC_Woonpl() As String
			Get
				Return Me._woh_PC_Woonpl
			End Get
			Set
				If (String.Equals(Me._woh_PC_Woonpl, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_PC_Woonpl = value
					Me.SendPropertyChanged("woh_PC_Woonpl")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Telnr", DbType:="VarChar(32) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Telnr() As String
			Get
				Return Me._woh_Telnr
			End Get
			Set
				If (String.Equals(Me._woh_Telnr, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Telnr = value
					Me.SendPropertyChanged("woh_Telnr")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_ReferentieKlant", DbType:="VarChar(60) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_ReferentieKlant() As String
			Get
				Return Me._woh_ReferentieKlant
			End Get
			Set
				If (String.Equals(Me._woh_ReferentieKlant, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_ReferentieKlant = value
					Me.SendPropertyChanged("woh_ReferentieKlant")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Krediettermijn", DbType:="Int NOT NULL")>  _
		Public Property woh_Krediettermijn() As Integer
			Get
				Return Me._woh_Krediettermijn
			End Get
			Set
				If ((Me._woh_Krediettermijn = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Krediettermijn = value
					Me.SendPropertyChanged("woh_Krediettermijn")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Faktuurkorting", DbType:="Decimal(18,2) NOT NULL")>  _
		Public Property woh_Faktuurkorting() As Decimal
			Get
				Return Me._woh_Faktuurkorting
			End Get
			Set
				If ((Me._woh_Faktuurkorting = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Faktuurkorting = value
					Me.SendPropertyChanged("woh_Faktuurkorting")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Orderdatum", DbType:="DateTime")>  _
		Public Property woh_Orderdatum() As System.Nullable(Of Date)
			Get
				Return Me._woh_Orderdatum
			End Get
			Set
				If (Me._woh_Orderdatum.Equals(value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Orderdatum = value
					Me.SendPropertyChanged("woh_Orderdatum")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_LaatsteMutatiedatum", DbType:="DateTime")>  _
		Public Property woh_LaatsteMutatiedatum() As System.Nullable(Of Date)
			Get
				Return Me._woh_LaatsteMutatiedatum
			End Get
			Set
				If (Me._woh_LaatsteMutatiedatum.Equals(value) = false) Then
					Me.SendPropertyChanging
					Me._woh_LaatsteMutatiedatum = value
					Me.SendPropertyChanged("woh_LaatsteMutatiedatum")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_TotaalbedragExclBtw", DbType:="Decimal(18,2) NOT NULL")>  _
		Public Property woh_TotaalbedragExclBtw() As Decimal
			Get
				Return Me._woh_TotaalbedragExclBtw
			End Get
			Set
				If ((Me._woh_TotaalbedragExclBtw = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_TotaalbedragExclBtw = value
					Me.SendPropertyChanged("woh_TotaalbedragExclBtw")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Status", DbType:="Int NOT NULL")>  _
		Public Property woh_Status() As Integer
			Get
				Return Me._woh_Status
			End Get
			Set
				If ((Me._woh_Status = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Status = value
					Me.SendPropertyChanged("woh_Status")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Verrichting1", DbType:="VarChar(60) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Verrichting1() As String
			Get
				Return Me._woh_Verrichting1
			End Get
			Set
				If (String.Equals(Me._woh_Verrichting1, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Verrichting1 = value
					Me.SendPropertyChanged("woh_Verrichting1")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Verrichting2", DbType:="VarChar(60) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Verrichting2() As String
			Get
				Return Me._woh_Verrichting2
			End Get
			Set
				If (String.Equals(Me._woh_Verrichting2, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Verrichting2 = value
					Me.SendPropertyChanged("woh_Verrichting2")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Verrichting3", DbType:="VarChar(60) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_Verrichting3() As String
			Get
				Return Me._woh_Verrichting3
			End Get
			Set
				If (String.Equals(Me._woh_Verrichting3, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_Verrichting3 = value
					Me.SendPropertyChanged("woh_Verrichting3")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Monteurnr", DbType:="Int NOT NULL")>  _
		Public Property woh_Monteurnr() As Integer
			Get
				Return Me._woh_Monteurnr
			End Get
			Set
				If ((Me._woh_Monteurnr = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Monteurnr = value
					Me.SendPropertyChanged("woh_Monteurnr")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_BTW_ber", DbType:="Bit NOT NULL")>  _
		Public Property woh_BTW_ber() As Boolean
			Get
				Return Me._woh_BTW_ber
			End Get
			Set
				If ((Me._woh_BTW_ber = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_BTW_ber = value
					Me.SendPropertyChanged("woh_BTW_ber")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Passant", DbType:="Bit NOT NULL")>  _
		Public Property woh_Passant() As Boolean
			Get
				Return Me._woh_Passant
			End Get
			Set
				If ((Me._woh_Passant = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Passant = value
					Me.SendPropertyChanged("woh_Passant")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_FaktInSerie", DbType:="Bit NOT NULL")>  _
		Public Property woh_FaktInSerie() As Boolean
			Get
				Return Me._woh_FaktInSerie
			End Get
			Set
				If ((Me._woh_FaktInSerie = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_FaktInSerie = value
					Me.SendPropertyChanged("woh_FaktInSerie")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_HBaseMerk", DbType:="VarChar(10) NOT NULL", CanBeNull:=false)>  _
		Public Property woh_HBaseMerk() As String
			Get
				Return Me._woh_HBaseMerk
			End Get
			Set
				If (String.Equals(Me._woh_HBaseMerk, value) = false) Then
					Me.SendPropertyChanging
					Me._woh_HBaseMerk = value
					Me.SendPropertyChanged("woh_HBaseMerk")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_HBaseType", DbType:="Int NOT NULL")>  _
		Public Property woh_HBaseType() As Integer
			Get
				Return Me._woh_HBaseType
			End Get
			Set
				If ((Me._woh_HBaseType = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_HBaseType = value
					Me.SendPropertyChanged("woh_HBaseType")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_PlanDatumTijd", DbType:="DateTime NOT NULL")>  _
		Public Property woh_PlanDatumTijd() As Date
			Get
				Return Me._woh_PlanDatumTijd
			End Get
			Set
				If ((Me._woh_PlanDatumTijd = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_PlanDatumTijd = value
					Me.SendPropertyChanged("woh_PlanDatumTijd")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_GarantieIntern", DbType:="Bit NOT NULL")>  _
		Public Property woh_GarantieIntern() As Boolean
			Get
				Return Me._woh_GarantieIntern
			End Get
			Set
				If ((Me._woh_GarantieIntern = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_GarantieIntern = value
					Me.SendPropertyChanged("woh_GarantieIntern")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_GeplandeTijd", DbType:="SmallInt NOT NULL")>  _
		Public Property woh_GeplandeTijd() As Short
			Get
				Return Me._woh_GeplandeTijd
			End Get
			Set
				If ((Me._woh_GeplandeTijd = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_GeplandeTijd = value
					Me.SendPropertyChanged("woh_GeplandeTijd")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_BestedeTijd", DbType:="SmallInt NOT NULL")>  _
		Public Property woh_BestedeTijd() As Short
			Get
				Return Me._woh_BestedeTijd
			End Get
			Set
				If ((Me._woh_BestedeTijd = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_BestedeTijd = value
					Me.SendPropertyChanged("woh_BestedeTijd")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_Soort", DbType:="SmallInt NOT NULL")>  _
		Public Property woh_Soort() As Short
			Get
				Return Me._woh_Soort
			End Get
			Set
				If ((Me._woh_Soort = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_Soort = value
					Me.SendPropertyChanged("woh_Soort")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_woh_ROBWerkopdrachtnummer", DbType:="Int NOT NULL")>  _
		Public Property woh_ROBWerkopdrachtnummer() As Integer
			Get
				Return Me._woh_ROBWerkopdrachtnummer
			End Get
			Set
				If ((Me._woh_ROBWerkopdrachtnummer = value)  _
							= false) Then
					Me.SendPropertyChanging
					Me._woh_ROBWerkopdrachtnummer = value
					Me.SendPropertyChanged("woh_ROBWerkopdrachtnummer")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TmsUpdate", DbType:="DateTime")>  _
		Public Property TmsUpdate() As System.Nullable(Of Date)
			Get
				Return Me._TmsUpdate
			End Get
			Set
				If (Me._TmsUpdate.Equals(value) = false) Then
					Me.SendPropertyChanging
					Me._TmsUpdate = value
					Me.SendPropertyChanged("TmsUpdate")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TmsCreate", DbType:="DateTime")>  _
		Public Property TmsCreate() As System.Nullable(Of Date)
			Get
				Return Me._TmsCreate
			End Get
			Set
				If (Me._TmsCreate.Equals(value) = false) Then
					Me.SendPropertyChanging
					Me._TmsCreate = value
					Me.SendPropertyChanged("TmsCreate")
				End If
			End Set
		End Property
		
		<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Uid", DbType:="SmallInt")>  _
		Public Property Uid() As System.Nullable(Of Short)
			Get
				Return Me._Uid
			End Get
			Set
				If (Me._Uid.Equals(value) = false) Then
					Me.SendPropertyChanging
					Me._Uid = value
					Me.SendPropertyChanged("Uid")
				End If
			End Set
		End Property
		
		Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
		
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Overridable Sub SendPropertyChanging()
			If ((Me.PropertyChangingEvent Is Nothing)  _
						= false) Then
				RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
			End If
		End Sub
		
		Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
			If ((Me.PropertyChangedEvent Is Nothing)  _
						= false) Then
				RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
	
End Namespace
