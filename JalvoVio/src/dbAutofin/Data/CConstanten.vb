' Maps rows of the SQL Server table dbo.CConstanten onto a LINQ to SQL entity whose composite key
' is a database name, a table name and a field name. Each remaining column holds one setting for
' that field, such as a format string, min/max limits, a maximum length, flags or text. Every
' property wraps a private storage field named in its Column attribute. Each setter compares the
' new value with the stored one and, only on a difference, raises PropertyChanging, writes the
' field, then raises PropertyChanged with its own name. A DataContext uses those notifications for
' change tracking, and data binding uses them to refresh.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

Namespace dbAutofin.Data
	
	''' <summary>
	''' The Table attribute binds the class to dbo.CConstanten, so a DataContext can expose it as a
	''' Table(Of CConstanten) and translate LINQ queries on it into SQL against that table.
	''' </summary>
	<Table(Name:="dbo.CConstanten")>  _
	Public Class CConstanten
		Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
		
		''' <summary>
		''' This field and the next two back the composite primary key. LINQ to SQL uses the three
		''' values together as the object's identity in its cache, so two instances with equal
		''' values for all three stand for the same row.
		''' </summary>
		Private _cs_DatabaseNaam As String
		
		Private _cs_TabelNaam As String
		
		Private _cs_VeldNaam As String
		
		Private _cs_ConstanteType As Short
		
		Private _cs_Alignment As Short
		
		Private _cs_Categorie As String
		
		Private _cs_VeldNummer As String
		
		''' <summary>
		''' Holds a single character mapped to a VarChar(1) column. As a value type it cannot be
		''' Nothing, so a new instance starts with the character whose code is zero until a value is
		''' assigned or loaded.
		''' </summary>
		Private _cs_VeldSoort As Char
		
		Private _cs_Omschrijving As String
		
		Private _cs_LinkTabel As String
		
		Private _cs_LinkKeyField As String
		
		Private _cs_LinkField As String
		
		Private _cs_FormatString As String
		
		Private _cs_CustomFilterString As String
		
		''' <summary>
		''' This is nullable to match a column without NOT NULL. A missing database value arrives as
		''' Nothing here instead of as zero.
		''' </summary>
		Private _cs_DataType As System.Nullable(Of Integer)
		
		Private _cs_A_TextStyle As Short
		
		Private _cs_AllowNegative As Boolean
		
		Private _cs_DefaultValue As String
		
		Private _cs_UseMinMaxValues As Boolean
		
		''' <summary>
		''' The maximum and minimum limits are Decimal to match Decimal(15,5) columns. That gives
		''' ten digits before the decimal point and five after it, so values outside that range or
		''' precision do not fit the column as they are.
		''' </summary>
		Private _cs_MaxValue As Decimal
		
		Private _cs_MinValue As Decimal
		
		Private _cs_MaxLength As Integer
		
		Private _cs_NrOfDecimals As Integer
		
		Private _cs_NulLatenZien As Boolean
		
		Private _cs_A_TextPrefixZeroos As Boolean
		
		Private _cs_AllowSpace As Boolean
		
		Private _cs_CanBeEmpty As Boolean
		
		Private _cs_A_TextSelectTextOnFocus As Boolean
		
		Private _cs_PrioVoorTruncate As Short
		
		Private _cs_Opmerkingen As String
		
		Private _cs_ToolTip As String
		
		''' <summary>
		''' Both fields are nullable because their columns allow NULL. Unlike most columns here,
		''' they may read back as Nothing for existing rows.
		''' </summary>
		Private _TmsUpdate As System.Nullable(Of Date)
		
		Private _Uid As System.Nullable(Of Short)
		
		Private _cs_MagTotaliseren As Boolean
		
    ''' <summary>
    ''' The DataContext subscribes to these two events to track edits. If nothing subscribes, the
    ''' Send methods below do nothing.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' One shared instance serves every PropertyChanging notification from every entity. Its
        ''' empty property name tells listeners only that something is about to change, not which
        ''' property.
        ''' </summary>
        Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
        
        ''' <summary>
        ''' A public parameterless constructor is required for LINQ to SQL to create instances when
        ''' it materializes query results. Fresh instances hold default values: Nothing for strings
        ''' and nullables, zero for numbers and False for Booleans.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Storage names the private field that LINQ to SQL reads and writes directly when loading
        ''' rows, bypassing this setter, so loading raises no change events. IsPrimaryKey makes this
        ''' one of the three identity members, and LINQ to SQL refuses to submit a change to an
        ''' identity member of an object it already tracks.
        ''' </summary>
        <Column(Storage:="_cs_DatabaseNaam", DbType:="VarChar(10) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
        Public Property cs_DatabaseNaam() As String
            Get
                Return Me._cs_DatabaseNaam
            End Get
            Set
                ' String.Equals compares ordinally and case-sensitively, and it treats Nothing as
                ' different from an empty string. So replacing "abc" with "ABC", or Nothing with
                ' "", raises both events, while assigning the same text again raises neither.
                If (String.Equals(Me._cs_DatabaseNaam, value) = false) Then
                    ' PropertyChanging has to fire before the field is overwritten. The
                    ' DataContext reacts to it by copying the entity's original values, and
                    ' raising it after the write would leave it with the new value as the
                    ' baseline, so the edit would not be submitted.
                    Me.SendPropertyChanging
                    Me._cs_DatabaseNaam = value
                    ' The name passed here is a string literal. If the property is renamed, the
                    ' literal must be renamed too, or bound controls listening for the new name
                    ' will not refresh.
                    Me.SendPropertyChanged("cs_DatabaseNaam")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_TabelNaam", DbType:="VarChar(40) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
        Public Property cs_TabelNaam() As String
            Get
                Return Me._cs_TabelNaam
            End Get
            Set
                If (String.Equals(Me._cs_TabelNaam, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_TabelNaam = value
                    Me.SendPropertyChanged("cs_TabelNaam")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_VeldNaam", DbType:="VarChar(40) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
        Public Property cs_VeldNaam() As String
            Get
                Return Me._cs_VeldNaam
            End Get
            Set
                If (String.Equals(Me._cs_VeldNaam, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_VeldNaam = value
                    Me.SendPropertyChanged("cs_VeldNaam")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Short properties map to SmallInt NOT NULL columns, so the accepted range is -32768 to
        ''' 32767 on both sides.
        ''' </summary>
        <Column(Storage:="_cs_ConstanteType", DbType:="SmallInt NOT NULL")>  _
        Public Property cs_ConstanteType() As Short
            Get
                Return Me._cs_ConstanteType
            End Get
            Set
                ' Value types are compared with = instead of String.Equals. The double negation
                ' reads as "if the value differs", so assigning 3 over a stored 3 raises no
                ' events.
                If ((Me._cs_ConstanteType = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_ConstanteType = value
                    Me.SendPropertyChanged("cs_ConstanteType")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_Alignment", DbType:="SmallInt NOT NULL")>  _
        Public Property cs_Alignment() As Short
            Get
                Return Me._cs_Alignment
            End Get
            Set
                If ((Me._cs_Alignment = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_Alignment = value
                    Me.SendPropertyChanged("cs_Alignment")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CanBeNull:=false declares the column non-nullable to LINQ to SQL. The setter itself
        ''' still accepts Nothing, and the NOT NULL column then rejects such a row when changes are
        ''' submitted.
        ''' </summary>
        <Column(Storage:="_cs_Categorie", DbType:="VarChar(25) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_Categorie() As String
            Get
                Return Me._cs_Categorie
            End Get
            Set
                If (String.Equals(Me._cs_Categorie, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_Categorie = value
                    Me.SendPropertyChanged("cs_Categorie")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_VeldNummer", DbType:="VarChar(3) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_VeldNummer() As String
            Get
                Return Me._cs_VeldNummer
            End Get
            Set
                If (String.Equals(Me._cs_VeldNummer, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_VeldNummer = value
                    Me.SendPropertyChanged("cs_VeldNummer")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A Char is stored in a VarChar(1) NOT NULL column. LINQ to SQL converts between the
        ''' single character and a one-character string when reading and writing.
        ''' </summary>
        <Column(Storage:="_cs_VeldSoort", DbType:="VarChar(1) NOT NULL")>  _
        Public Property cs_VeldSoort() As Char
            Get
                Return Me._cs_VeldSoort
            End Get
            Set
                If ((Me._cs_VeldSoort = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_VeldSoort = value
                    Me.SendPropertyChanged("cs_VeldSoort")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_Omschrijving", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_Omschrijving() As String
            Get
                Return Me._cs_Omschrijving
            End Get
            Set
                If (String.Equals(Me._cs_Omschrijving, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_Omschrijving = value
                    Me.SendPropertyChanged("cs_Omschrijving")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_LinkTabel", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_LinkTabel() As String
            Get
                Return Me._cs_LinkTabel
            End Get
            Set
                If (String.Equals(Me._cs_LinkTabel, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_LinkTabel = value
                    Me.SendPropertyChanged("cs_LinkTabel")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_LinkKeyField", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_LinkKeyField() As String
            Get
                Return Me._cs_LinkKeyField
            End Get
            Set
                If (String.Equals(Me._cs_LinkKeyField, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_LinkKeyField = value
                    Me.SendPropertyChanged("cs_LinkKeyField")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_LinkField", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_LinkField() As String
            Get
                Return Me._cs_LinkField
            End Get
            Set
                If (String.Equals(Me._cs_LinkField, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_LinkField = value
                    Me.SendPropertyChanged("cs_LinkField")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_FormatString", DbType:="VarChar(50) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_FormatString() As String
            Get
                Return Me._cs_FormatString
            End Get
            Set
                If (String.Equals(Me._cs_FormatString, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_FormatString = value
                    Me.SendPropertyChanged("cs_FormatString")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This is the widest VarChar column in the class at 255 characters. Longer strings do not
        ''' fit the column when changes are submitted.
        ''' </summary>
        <Column(Storage:="_cs_CustomFilterString", DbType:="VarChar(255) NOT NULL", CanBeNull:=false)>  _
        Public Property cs_CustomFilterString() As String
            Get
                Return Me._cs_CustomFilterString
            End Get
            Set
                If (String.Equals(Me._cs_CustomFilterString, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_CustomFilterString = value
                    Me.SendPropertyChanged("cs_CustomFilterString")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No NOT NULL is declared, and CanBeNull defaults to true in LINQ to SQL, so a database
        ''' NULL maps to Nothing here.
        ''' </summary>
        <Column(Storage:="_cs_DataType", DbType:="Int")>  _
        Public Property cs_DataType() As System.Nullable(Of Integer)
            Get
                Return Me._cs_DataType
            End Get
            Set
                ' Nullable.Equals returns True when both sides lack a value, or when both have
                ' equal values. Nothing over Nothing raises nothing, but Nothing over 0 raises
                ' both events, because a missing value differs from zero.
                If (Me._cs_DataType.Equals(value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_DataType = value
                    Me.SendPropertyChanged("cs_DataType")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_A_TextStyle", DbType:="SmallInt NOT NULL")>  _
        Public Property cs_A_TextStyle() As Short
            Get
                Return Me._cs_A_TextStyle
            End Get
            Set
                If ((Me._cs_A_TextStyle = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_A_TextStyle = value
                    Me.SendPropertyChanged("cs_A_TextStyle")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_AllowNegative", DbType:="Bit NOT NULL")>  _
        Public Property cs_AllowNegative() As Boolean
            Get
                Return Me._cs_AllowNegative
            End Get
            Set
                If ((Me._cs_AllowNegative = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_AllowNegative = value
                    Me.SendPropertyChanged("cs_AllowNegative")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This column allows NULL, unlike the other string columns, so the value may come back as
        ''' Nothing from the database.
        ''' </summary>
        <Column(Storage:="_cs_DefaultValue", DbType:="VarChar(60)")>  _
        Public Property cs_DefaultValue() As String
            Get
                Return Me._cs_DefaultValue
            End Get
            Set
                If (String.Equals(Me._cs_DefaultValue, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_DefaultValue = value
                    Me.SendPropertyChanged("cs_DefaultValue")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_UseMinMaxValues", DbType:="Bit NOT NULL")>  _
        Public Property cs_UseMinMaxValues() As Boolean
            Get
                Return Me._cs_UseMinMaxValues
            End Get
            Set
                If ((Me._cs_UseMinMaxValues = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_UseMinMaxValues = value
                    Me.SendPropertyChanged("cs_UseMinMaxValues")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal equality ignores trailing zeros. A stored 1.5 compared with an assigned 1.50
        ''' counts as equal, so no events fire and the row is not marked changed.
        ''' </summary>
        <Column(Storage:="_cs_MaxValue", DbType:="Decimal(15,5) NOT NULL")>  _
        Public Property cs_MaxValue() As Decimal
            Get
                Return Me._cs_MaxValue
            End Get
            Set
                If ((Me._cs_MaxValue = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_MaxValue = value
                    Me.SendPropertyChanged("cs_MaxValue")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_MinValue", DbType:="Decimal(15,5) NOT NULL")>  _
        Public Property cs_MinValue() As Decimal
            Get
                Return Me._cs_MinValue
            End Get
            Set
                If ((Me._cs_MinValue = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_MinValue = value
                    Me.SendPropertyChanged("cs_MinValue")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Integer properties map to Int NOT NULL columns. Nothing in the setter limits the value,
        ''' so any Integer is accepted and written as is.
        ''' </summary>
        <Column(Storage:="_cs_MaxLength", DbType:="Int NOT NULL")>  _
        Public Property cs_MaxLength() As Integer
            Get
                Return Me._cs_MaxLength
            End Get
            Set
                If ((Me._cs_MaxLength = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_MaxLength = value
                    Me.SendPropertyChanged("cs_MaxLength")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_NrOfDecimals", DbType:="Int NOT NULL")>  _
        Public Property cs_NrOfDecimals() As Integer
            Get
                Return Me._cs_NrOfDecimals
            End Get
            Set
                If ((Me._cs_NrOfDecimals = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_NrOfDecimals = value
                    Me.SendPropertyChanged("cs_NrOfDecimals")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_NulLatenZien", DbType:="Bit NOT NULL")>  _
        Public Property cs_NulLatenZien() As Boolean
            Get
                Return Me._cs_NulLatenZien
            End Get
            Set
                If ((Me._cs_NulLatenZien = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_NulLatenZien = value
                    Me.SendPropertyChanged("cs_NulLatenZien")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_A_TextPrefixZeroos", DbType:="Bit NOT NULL")>  _
        Public Property cs_A_TextPrefixZeroos() As Boolean
            Get
                Return Me._cs_A_TextPrefixZeroos
            End Get
            Set
                If ((Me._cs_A_TextPrefixZeroos = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_A_TextPrefixZeroos = value
                    Me.SendPropertyChanged("cs_A_TextPrefixZeroos")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_AllowSpace", DbType:="Bit NOT NULL")>  _
        Public Property cs_AllowSpace() As Boolean
            Get
                Return Me._cs_AllowSpace
            End Get
            Set
                If ((Me._cs_AllowSpace = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_AllowSpace = value
                    Me.SendPropertyChanged("cs_AllowSpace")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_CanBeEmpty", DbType:="Bit NOT NULL")>  _
        Public Property cs_CanBeEmpty() As Boolean
            Get
                Return Me._cs_CanBeEmpty
            End Get
            Set
                If ((Me._cs_CanBeEmpty = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_CanBeEmpty = value
                    Me.SendPropertyChanged("cs_CanBeEmpty")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_A_TextSelectTextOnFocus", DbType:="Bit NOT NULL")>  _
        Public Property cs_A_TextSelectTextOnFocus() As Boolean
            Get
                Return Me._cs_A_TextSelectTextOnFocus
            End Get
            Set
                If ((Me._cs_A_TextSelectTextOnFocus = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_A_TextSelectTextOnFocus = value
                    Me.SendPropertyChanged("cs_A_TextSelectTextOnFocus")
                End If
            End Set
        End Property
        
        <Column(Storage:="_cs_PrioVoorTruncate", DbType:="SmallInt NOT NULL")>  _
        Public Property cs_PrioVoorTruncate() As Short
            Get
                Return Me._cs_PrioVoorTruncate
            End Get
            Set
                If ((Me._cs_PrioVoorTruncate = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_PrioVoorTruncate = value
                    Me.SendPropertyChanged("cs_PrioVoorTruncate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A Text column cannot be compared with = in SQL Server. UpdateCheck.Never therefore keeps
        ''' this column out of the WHERE clause that LINQ to SQL builds from original values on
        ''' UPDATE and DELETE, and concurrent edits to it alone are not detected as conflicts.
        ''' </summary>
        <Column(Storage:="_cs_Opmerkingen", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
        Public Property cs_Opmerkingen() As String
            Get
                Return Me._cs_Opmerkingen
            End Get
            Set
                If (String.Equals(Me._cs_Opmerkingen, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_Opmerkingen = value
                    Me.SendPropertyChanged("cs_Opmerkingen")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The same Text column handling applies here. The tooltip column is excluded from the
        ''' optimistic concurrency check so updates can still be generated.
        ''' </summary>
        <Column(Storage:="_cs_ToolTip", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
        Public Property cs_ToolTip() As String
            Get
                Return Me._cs_ToolTip
            End Get
            Set
                If (String.Equals(Me._cs_ToolTip, value) = false) Then
                    Me.SendPropertyChanging
                    Me._cs_ToolTip = value
                    Me.SendPropertyChanged("cs_ToolTip")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Both this column and Uid are nullable and compared with Nullable.Equals, so assigning
        ''' Nothing over a stored value raises both events and marks the row changed.
        ''' </summary>
        <Column(Storage:="_TmsUpdate", DbType:="DateTime")>  _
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
        
        <Column(Storage:="_Uid", DbType:="SmallInt")>  _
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
        
        ''' <summary>
        ''' This is declared after Uid but maps by name like every other column, so its position in
        ''' the class has no effect on the SQL that LINQ to SQL generates.
        ''' </summary>
        <Column(Storage:="_cs_MagTotaliseren", DbType:="Bit NOT NULL")>  _
        Public Property cs_MagTotaliseren() As Boolean
            Get
                Return Me._cs_MagTotaliseren
            End Get
            Set
                If ((Me._cs_MagTotaliseren = value)  _
                            = false) Then
                    Me.SendPropertyChanging
                    Me._cs_MagTotaliseren = value
                    Me.SendPropertyChanged("cs_MagTotaliseren")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Overridable so a derived class can add behavior around the notification. Every setter
        ''' calls it before writing its field.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanging() 
            ' PropertyChangingEvent is the backing delegate of the event that Visual Basic
            ' generates. It is Nothing while no handler is attached, and the check skips raising
            ' the event in that case.
            If (Not (Me.PropertyChangingEvent) Is Nothing) Then
                        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the changing notification, this creates new event arguments on each call,
        ''' carrying the specific property name so listeners know which value to reread.
        ''' </summary>
        Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String]) 
            If (Not (Me.PropertyChangedEvent) Is Nothing) Then
                        ' This runs after the field has been written, so handlers that read the
                        ' property see the new value.
                        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
