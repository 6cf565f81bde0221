' Stand-in for ComponentOne's C1FlexGrid: a plain control holding only what DataViewer's designer
' sets. It draws nothing.
Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGrid
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property ColumnInfo As String
        Public ReadOnly Property Rows As New RowCollection

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RowCollection
        Public Property DefaultSize As Integer
    End Class
End Namespace
