''' <summary>
''' Holds one stat line on a tab page: the name and value go straight into and out of two label
''' controls, so reading StatName or StatValue returns whatever the labels show. ItemID, StatID and
''' the owning TabPage are plain stored values, set by aosDisplayItemArray when it creates the row.
''' </summary>
Public Class aosDisplayItem

    Private prvItemID As Integer
    Private prvTabPage As TabPage
    Private prvStatID As Integer


#Region "Properties"
    ''' <summary>
    ''' No backing field: the label text is the only copy of the name.
    ''' </summary>
    Public Property StatName() As String
        Get
            Return lblStat.Text
        End Get
        Set(ByVal value As String)
            lblStat.Text = value
        End Set
    End Property
    Public Property StatValue() As String
        Get
            Return lblValue.Text
        End Get
        Set(ByVal value As String)
            lblValue.Text = value
        End Set
    End Property
    Public Property ItemID() As Integer
        Get
            Return prvItemID
        End Get
        Set(ByVal value As Integer)
            prvItemID = value
        End Set
    End Property
    Public Property StatID() As Integer
        Get
            Return prvStatID
        End Get
        Set(ByVal value As Integer)
            prvStatID = value
        End Set
    End Property
    Public Property ControlTabPage() As TabPage
        Get
            Return prvTabPage
        End Get
        Set(ByVal value As TabPage)
            prvTabPage = value
        End Set
    End Property

#End Region

#Region "Constructor"
#End Region

End Class
