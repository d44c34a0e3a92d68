Imports System.Windows.Forms
Imports A_Controls_Net
Imports System.ComponentModel

Public Class frmSearch
	Private m_Fields() As String
	Private m_Table As String
	Private m_DT As DataTable
	Private m_HiddenFields() As String
	Private m_DisplayFields() As String
	Private m_SearchFields() As String
	Private m_FixedWhereFields() As String
	Private m_Result As DataRow = Nothing		 ' Het gekozen search resultaat
	Private m_Database As String
	Private m_ConstantsTable As String	 ' Het tabel in welke constanten bepaalt worden
	Private m_ConnectionString As String
	Private g_DC As JalvoVio
	Private m_Constants As Constants

	' Event dat getrigged wordt na het selecteren van de search resultaat
	Public Event SearchResult(ByVal DataRow As DataRow)

	' Deze property bepaalt welke kolom momenteel gesorteerd is
	' Wanneer er geen sortering is dan wordt er -1 weergegeven
	Public Property SortColumnIndex() As Integer
		Get
			If dgvSearchResults.SortedColumn IsNot Nothing Then
				Return dgvSearchResults.SortedColumn.Index
			Else
				Return -1
			End If
		End Get
		Set(ByVal value As Integer)

			' NOTE controleer value wel dat deze binnen bereik ligt
			If value >= 0 AndAlso value < dgvSearchResults.Columns.Count Then
				dgvSearchResults.Sort(dgvSearchResults.Columns(value), SortDirection)
			End If

		End Set

	End Property

	' Deze property bepaalt in welke richting er gesorteerd wordt
	Public Property SortDirection() As System.ComponentModel.ListSortDirection
		Get
			If dgvSearchResults.SortOrder = SortOrder.Descending Then
				Return System.ComponentModel.ListSortDirection.Descending
			Else
				Return System.ComponentModel.ListSortDirection.Ascending
			End If

		End Get
		Set(ByVal value As System.ComponentModel.ListSortDirection)

			If dgvSearchResults.SortedColumn IsNot Nothing Then
				dgvSearchResults.Sort(dgvSearchResults.SortedColumn, value)
			End If

		End Set
	End Property

	Public Overloads Sub ShowDialog(ByVal Table As String, _
	 ByVal DisplayFields() As String, ByVal SearchText As String, ByRef Result As DataRow)

		' Eenvoudige call, alle displayfields worden gelijk beschouwd aan searchable fields
		' Er wordt geen rekening gehouden met velden welke altijd in de where statement aanwezig moeten zijn
		ShowDialog(Table, DisplayFields, DisplayFields, SearchText, Nothing, Result)

	End Sub

	Public Overloads Sub ShowDialog(ByVal Table As String, _
	 ByVal DisplayFields() As String, ByVal SearchFields() As String, _
	 ByVal SearchText As String, ByVal FixedWhereFields() As String, _
	 ByRef Result As DataRow)

		' Wrapper om aanroep naar volledige routine op te vangen
		ShowDialog(Table, DisplayFields, New String() {}, SearchFields, SearchText, FixedWhereFields, -1, System.ComponentModel.ListSortDirection.Ascending, Result)

	End Sub

	Public Overloads Sub ShowDialog(ByVal Table As String, _
	 ByVal DisplayFields() As String, ByVal SearchFields() As String, _
	 ByVal SearchText As String, ByVal FixedWhereFields() As String, _
	 ByVal SortColumnIndex As Integer, ByVal SortDirection As System.ComponentModel.ListSortDirection, _
	 ByRef Result As DataRow)

		' Wrapper om aanroep naar volledige routine op te vangen
		ShowDialog(Table, DisplayFields, New String() {}, SearchFields, SearchText, FixedWhereFields, SortColumnIndex, SortDirection, Result)

	End Sub

	Public Overloads Sub ShowDialog(ByVal Table As String, _
	 ByVal DisplayFields() As String, ByVal HiddenFields() As String, ByVal SearchFields() As String, _
	 ByVal SearchText As String, ByVal FixedWhereFields() As String, _
	 ByVal SortColumnIndex As Integer, ByVal SortDirection As System.ComponentModel.ListSortDirection, ByRef Result As DataRow)

		m_Table = Table
		m_HiddenFields = HiddenFields
		m_DisplayFields = DisplayFields
		m_SearchFields = SearchFields
		m_FixedWhereFields = FixedWhereFields

		m_DT = Search(Table, DisplayFields, HiddenFields, SearchFields, SearchText, FixedWhereFields)
		txtSearch.Text = SearchText

		SetupGrid(m_DT, DisplayFields)

		' Stel sortering in
		Me.SortColumnIndex = SortColumnIndex
		Me.SortDirection = SortDirection

		MyBase.ShowDialog()

		Result = m_Result

	End Sub

	Public Function Search(ByVal Table As String, ByVal DisplayFields() As String, ByVal HiddenFields() As String, ByVal SearchFields() As String, _
	 ByVal SearchText As String, ByVal FixedWhereFields() As String) As DataTable


		Dim strSQL As String = "SELECT "
		Dim strField As String
		Dim arrSearchTerms() As String
		Dim strSearchTerm As String

		If HiddenFields IsNot Nothing AndAlso HiddenFields.Length > 0 Then
			For Each strField In HiddenFields
				strSQL &= strField & ", "
			Next
		End If

		For Each strField In DisplayFields
			strSQL &= strField & ", "
		Next

		strSQL = strSQL.Substring(0, strSQL.Length - 2)
		strSQL &= " FROM " & Table & " WHERE "

		' Plaats eerst de vaste where velden in de opgelegde volgorde in de statement
		' Er wordt nu van uitgegaan dat de fixed fields enkel op AND gekoppeld zijn
		If FixedWhereFields IsNot Nothing Then
			For Each strField In FixedWhereFields
				strSQL &= "(" & strField & ") AND "
			Next
		End If

		' OK, begin SQL statement
		strSQL &= "("
		For Each strField In SearchFields
			' ieder sterretje wordt beschouwd als een afzonderlijke zoekterm
			arrSearchTerms = SearchText.Split("*")
			For Each strSearchTerm In arrSearchTerms
				strSQL &= " (" & strField & " like '%" & strSearchTerm.Replace("'", "''") & "%') OR "
			Next
		Next

		strSQL = strSQL.Substring(0, strSQL.Length - 4) & ")"

		' Uitvoeren via TorbeZo
		Dim SqlCmd As New TorbeZo.AttSqlCommand(strSQL)
		SqlCmd.ConnectionString = m_ConnectionString
		Dim dt As DataTable = SqlCmd.GetDataTable()

		' BUG 106: De datatable heeft nu af en toe geen tablename. Deze wordt nu telkens opnieuw berekend
		dt.TableName = Table.ToLower()


		' Resultaten aantal mededelen
		If dt.Rows.Count = 0 Then
			StatusMode = StatusModes.NotFound
			StatusText = "Geen zoekresultaten gevonden"
		ElseIf dt.Rows.Count = 1 Then
			StatusMode = StatusModes.ItemFound
			StatusText = "1 item gevonden"
		Else
			StatusMode = StatusModes.ItemFound
			StatusText = dt.Rows.Count.ToString & " items gevonden"
		End If

		Return dt

	End Function


	Private Sub SetupGrid(ByVal DataTable As DataTable, ByVal DisplayFields As String())
		Dim strField As String

		With dgvSearchResults
			'Initializing de grid
			.AutoGenerateColumns = False
			.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

			.ReadOnly = True
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False

			'Selecteren 1 row
			.MultiSelect = False
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect

			.RowHeadersVisible = False

			.DataSource = m_DT
			.Columns.Clear()
		End With

		' Maak visible columns
		For Each strField In DisplayFields
			dgvSearchResults.Columns.Add(CreateColumn(DataTable, strField))
		Next

	End Sub

	Private Sub RefreshDSGrid()
		'Initializing de grid
		m_DT = Search(m_Table, m_DisplayFields, m_HiddenFields, m_SearchFields, txtSearch.Text, m_FixedWhereFields)
		dgvSearchResults.DataSource = m_DT
	End Sub

	''' <summary>
	''' Formateer het nummer naar het formaat dat hier het gewenst is
	''' </summary>
	Private Sub dgvSearchResults_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvSearchResults.CellFormatting
		If TypeOf e.CellStyle.FormatProvider Is ICustomFormatter Then
			e.Value = CType(e.CellStyle.FormatProvider.GetFormat( _
				 GetType(ICustomFormatter)), ICustomFormatter).Format( _
				 e.CellStyle.Format, e.Value, e.CellStyle.FormatProvider)
			e.FormattingApplied = True
		End If
	End Sub

	Private Function CreateColumn(ByRef DataTable As DataTable, ByVal ColumnName As String) As DataGridViewTextBoxColumn

		' Opmaken kolom op basis van constanten
		Dim dgvTextColumn As New DataGridViewTextBoxColumn
		Dim cstValues As Constants.Constant
		dgvTextColumn.DataPropertyName = ColumnName

		If m_Constants.GetConstant(DataTable.TableName, ColumnName, cstValues) Then
			' Een constante werd gevonden

			Select Case cstValues.Alignment
				Case Constants.enuAlignmentMode.AlignLeft
					dgvTextColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
				Case Constants.enuAlignmentMode.AlignRight
					dgvTextColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				Case Constants.enuAlignmentMode.AlignCentre
					dgvTextColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			End Select

			If cstValues.Omschrijving.Length > 0 Then
				dgvTextColumn.HeaderText = cstValues.Omschrijving
				dgvTextColumn.MinimumWidth = cstValues.Omschrijving.Length * 10

			Else
				' Geen omschrijving beschikbaar, gebruik de kolomnaam
				dgvTextColumn.HeaderText = ColumnName.Substring(ColumnName.IndexOf("_") + 1)

			End If

			' Zet indien beschikbaar de lengte
			If cstValues.MaxLength <> 0 AndAlso cstValues.MaxLength <= 50 Then
				dgvTextColumn.FillWeight = cstValues.MaxLength * 5
			End If

			' Zet indien beschikbaar de stringformat
			If cstValues.FormatString <> "" Then
				dgvTextColumn.DefaultCellStyle.FormatProvider = New ATT_FormatProvider
				dgvTextColumn.DefaultCellStyle.Format = cstValues.FormatString
			End If


		Else

			' Zet indien geen constante kolomnaam indien beschikbaar
			dgvTextColumn.HeaderText = ColumnName.Substring(ColumnName.IndexOf("_") + 1)

		End If

		' Zet automatisch opvullen bij voorkeur
		dgvTextColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

		Return dgvTextColumn

	End Function

	''' <summary>
	''' Triggers the select result and close procedure
	''' </summary>
	''' <param name="Cancelled">If set to true, no result will be given back</param>
	''' <remarks></remarks>
	Private Sub ReturnSearchResult(Optional ByVal Cancelled As Boolean = False)

		If Not Cancelled AndAlso dgvSearchResults.SelectedRows.Count > 0 Then
			m_Result = CType(dgvSearchResults.SelectedRows(0).DataBoundItem, DataRowView).Row
			RaiseEvent SearchResult(m_Result)

		Else
			m_Result = Nothing

		End If

		Me.Close()

	End Sub

	Private Sub frmSearch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
		' Focus searchbox
		txtSearch.Focus()
	End Sub

	Private Sub frmSearch_FKeyPressed(ByVal Button As A_FkeysControl.at_FKeysEnum, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.FKeyPressed

		Select Case Button
			Case A_FkeysControl.at_FKeysEnum.F6Ref		 ' Opfrissen
				RefreshDSGrid()
				dgvSearchResults.Focus()
			Case A_FkeysControl.at_FKeysEnum.F3Einde	 ' Verlaat
				ReturnSearchResult(True)
			Case A_FkeysControl.at_FKeysEnum.F9Custom1	 ' Selecteer
				ReturnSearchResult(False)
		End Select

	End Sub

	Private Sub btnZoek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoek.Click
		RefreshDSGrid()
	End Sub

	Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Wijzig titel F9 knop
		FKeysControl.CaptionButton(A_FkeysControl.at_FKeysEnum.F9Custom1, "F9 (Selecteer)")
		FKeysControl.CustomButtons = FKeysControl.CustomButtons Or A_FkeysControl.at_FKeysEnum.F9Custom1
	End Sub

	Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
		txtSearch.Text = ""
		RefreshDSGrid()
	End Sub

	Private Sub dgvSearchResults_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvSearchResults.CellMouseDoubleClick
		' Afhandelen dubbeklik
		' BUG 164: Gevalideerd dat geselecteerde rij niet -1 mag zijn => geen huidige rij te verkiezen
		If e.RowIndex >= 0 Then
			ReturnSearchResult(False)
		End If
	End Sub

	Public Sub New(ByVal DataConnection As JalvoVio, Optional ByVal ConstantsTable As String = "CConstanten")
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		' Haal de connectie op voor gebruikersinfo
		g_DC = DataConnection
		m_ConstantsTable = ConstantsTable
		m_ConnectionString = g_DC.ConnectionString
		m_Database = g_DC.DatabaseName

		' Haal de constanten op
		m_Constants = New Constants(m_Database, m_ConstantsTable, m_ConnectionString)

	End Sub

	Private Sub frmSearch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		' beweeg naar txtzoek
		txtSearch.Focus()
	End Sub

	Private Sub frmSearch_SpecialKeyPressed(ByVal Key As System.Windows.Forms.Keys) Handles MyBase.SpecialKeyPressed

		' Overschrijven behandeling van enter
		If Key = Keys.Enter Then
			If Me.ActiveControl Is txtSearch Then
				' Als de focus ligt op de zoekbox
				RefreshDSGrid()
				dgvSearchResults.Focus()
			Else
				' Selecteer de actieve rij, zet result
				ReturnSearchResult(False)
			End If

		End If

	End Sub
End Class
