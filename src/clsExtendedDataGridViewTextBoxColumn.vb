''' <summary>
''' Grid column whose cells are clsExtendedDataGridViewTextBoxCell. The constructor installs one as
''' the template. The CellTemplate setter throws InvalidCastException for any non-null cell that is
''' not that type or a subclass of it, so cells cloned from the template keep that type.
''' </summary>
Public Class clsExtendedDataGridViewTextBoxColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New clsExtendedDataGridViewTextBoxCell())
    End Sub

#Enable Warning CA2214
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            If (Not value Is Nothing) AndAlso _
                Not GetType(clsExtendedDataGridViewTextBoxCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be an clsExtendedDataGridViewTextBoxCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
#Disable Warning CA2214

End Class
