' Provides a DataGridView column whose cell template is an ASTextBoxButtonCell, so the grid builds
' that cell type for the column.
Imports System.Windows.Forms
Public Class ASTextBoxButtonColumn
    Inherits DataGridViewColumn

  Public Sub New()
    MyBase.New(New ASTextBoxButtonCell())
  End Sub

  Public Overrides Property CellTemplate() As DataGridViewCell
    Get
      Return MyBase.CellTemplate
    End Get
    Set(value As DataGridViewCell)
      ' A Nothing template passes this check, and so does any subclass of ASTextBoxButtonCell.
      If value IsNot Nothing AndAlso Not GetType(ASTextBoxButtonCell).IsAssignableFrom(value.[GetType]()) Then
        Throw New InvalidCastException("Must be an ASTextBoxButtonControl")
      End If
      MyBase.CellTemplate = value
    End Set
  End Property
End Class
