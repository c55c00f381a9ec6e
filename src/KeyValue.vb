''' <summary>
''' Typed DataSet of key/value rows (table DTSKeyValue: NR, KEY, VALUE) behind the value-help and
''' message displays.
''' </summary>
<Serializable()> _
Public Class KeyValue
    Inherits DataSet

    Private mDTSKeyValue As DTSKeyValueDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "KeyValue"
        mDTSKeyValue = New DTSKeyValueDataTable
        ' The table must be added to Tables, or the DataSet would not see it. The field and the
        ' DTSKeyValue property return this same instance.
        Me.Tables.Add(mDTSKeyValue)
    End Sub

    Public ReadOnly Property DTSKeyValue() As DTSKeyValueDataTable
        Get
            Return mDTSKeyValue
        End Get
    End Property

    Public Class DTSKeyValueDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("DTSKeyValue")
            Me.Columns.Add("NR", GetType(Integer))
            Me.Columns.Add("KEY", GetType(String))
            Me.Columns.Add("VALUE", GetType(String))
        End Sub

        Public Function AddDTSKeyValueRow(ByVal NR As Integer, ByVal KEY As String, ByVal VALUE As String) As DTSKeyValueRow
            ' The CType works only because NewRowFromBuilder below makes NewRow return a
            ' DTSKeyValueRow.
            Dim lRow As DTSKeyValueRow = CType(Me.NewRow(), DTSKeyValueRow)
            ' The ItemArray order has to match the column order set in the constructor: NR, KEY,
            ' VALUE.
            lRow.ItemArray = New Object() {NR, KEY, VALUE}
            Me.Rows.Add(lRow)
            Return lRow
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DTSKeyValueRow(builder)
        End Function

        ''' <summary>
        ''' GetRowType and NewRowFromBuilder together make the table create typed rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DTSKeyValueRow)
        End Function
    End Class

    Public Class DTSKeyValueRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property NR() As Integer
            Get
                ' A row whose NR is DBNull makes this CType throw an InvalidCastException.
                Return CType(Me("NR"), Integer)
            End Get
        End Property
    End Class
End Class
