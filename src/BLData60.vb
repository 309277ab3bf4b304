Namespace BLData60
    ''' <summary>
    ''' One entry of a catalog such as the currencies: the ID the database stores and the Name a
    ''' combo box shows.
    ''' </summary>
    Public Class BLIndex
#Region "Dim Properties"
        Private mvarID As Integer
        Private mvarName As String
#End Region
        Public Sub New(ByVal ID As Integer, ByVal Name As String)
            mvarID = ID
            mvarName = Name
        End Sub
#Region "Properties"
        Public Property ID() As Integer
            Get
                ID = mvarID
            End Get
            Set(ByVal Value As Integer)
                mvarID = Value
            End Set
        End Property
        Public Property Name() As String
            Get
                Name = mvarName
            End Get
            Set(ByVal Value As String)
                mvarName = Value
            End Set
        End Property
#End Region
        Public Overrides Function ToString() As String
            ToString = mvarName
        End Function
    End Class

    ''' <summary>
    ''' A catalog of BLIndex entries.
    ''' </summary>
    Public Class BLColIndex
        Inherits List(Of BLIndex)
        ''' <summary>
        ''' Fills cbo with the BLIndex objects themselves and selects none.
        ''' </summary>
        Public Sub ShowToComboBox(ByVal cbo As System.Windows.Forms.ComboBox)
            cbo.Items.Clear()
            cbo.Items.AddRange(Me.ToArray())
        End Sub
    End Class
End Namespace
