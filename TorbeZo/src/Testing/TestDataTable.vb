' Builds a fixed in-memory, serializable table for tests, with an Int32 ItemID column and a String
' Description column holding seven fruit rows whose IDs run from 1 to 7 in insertion order.
Imports System.Data

Namespace Testing
  <System.SerializableAttribute()> _
Public Class TestDataTable
    Inherits System.Data.DataTable

    ''' <summary>
    ''' Each row comes from NewRow so it has the table's columns. It only joins the table once
    ''' Rows.Add is called, which is why every row is filled before it is added.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.Columns.Add("ItemID", GetType(System.Int32))
      Me.Columns.Add("Description", GetType(System.String))

      Dim row As DataRow

      row = Me.NewRow
      row.Item("ItemID") = 1
      row.Item("Description") = "Apple"
      Me.Rows.Add(row)

      row = Me.NewRow
      row.Item("ItemID") = 2
      row.Item("Description") = "Orange"
      Me.Rows.Add(row)

      row = Me.NewRow
      row.Item("ItemID") = 3
      row.Item("Description") = "Peach"
      Me.Rows.Add(row)

      row = Me.NewRow
      row.Item("ItemID") = 4
      row.Item("Description") = "Banana"
      Me.Rows.Add(row)

      row = Me.NewRow
      row.Item("ItemID") = 5
      row.Item("Description") = "Ananas"
      Me.Rows.Add(row)

      row = Me.NewRow
      row.Item("ItemID") = 6
      row.Item("Description") = "Strawberry"
      Me.Rows.Add(row)

      row = Me.NewRow
      row.Item("ItemID") = 7
      row.Item("Description") = "Kiwi"
      Me.Rows.Add(row)
    End Sub

  End Class
End Namespace
