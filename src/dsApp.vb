''' <summary>
''' The typed DataSet behind the grid: one table, dtPSTFiles, of the remembered archives, keyed
''' by path.
''' </summary>
Public Class dsApp
    Inherits DataSet

    Public ReadOnly Property dtPSTFiles As New dtPSTFilesDataTable

    Public Sub New()
        DataSetName = "dsApp"
        Tables.Add(dtPSTFiles)
    End Sub

    Public Class dtPSTFilesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("dtPSTFiles")
            PrimaryKey = {Columns.Add("PSTPath", GetType(String))}
            For Each strColumn As String In {"DisplayName", "FileSize", "Status"}
                Columns.Add(strColumn, GetType(String))
            Next
            For Each strColumn As String In {"Attached", "FileExists", "Locked"}
                Columns.Add(strColumn, GetType(Boolean)).DefaultValue = False
            Next
        End Sub

        Public Function NewdtPSTFilesRow() As dtPSTFilesRow
            Return NewRow()
        End Function

        ''' <summary>Nothing when no row has that path.</summary>
        Public Function FindByPSTPath(ByVal PSTPath As String) As dtPSTFilesRow
            Return Rows.Find(PSTPath)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New dtPSTFilesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(dtPSTFilesRow)
        End Function
    End Class

    Public Class dtPSTFilesRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ' An unset text column reads as Nothing.
        Private Function Text(ByVal strColumn As String) As String
            Return If(IsNull(strColumn), Nothing, CStr(Me(strColumn)))
        End Function

        Public Property PSTPath As String
            Get
                Return Text("PSTPath")
            End Get
            Set(ByVal value As String)
                Me("PSTPath") = value
            End Set
        End Property

        Public Property DisplayName As String
            Get
                Return Text("DisplayName")
            End Get
            Set(ByVal value As String)
                Me("DisplayName") = value
            End Set
        End Property

        Public Property FileSize As String
            Get
                Return Text("FileSize")
            End Get
            Set(ByVal value As String)
                Me("FileSize") = value
            End Set
        End Property

        Public Property Status As String
            Get
                Return Text("Status")
            End Get
            Set(ByVal value As String)
                Me("Status") = value
            End Set
        End Property

        Public Property Attached As Boolean
            Get
                Return Me("Attached")
            End Get
            Set(ByVal value As Boolean)
                Me("Attached") = value
            End Set
        End Property

        Public Property FileExists As Boolean
            Get
                Return Me("FileExists")
            End Get
            Set(ByVal value As Boolean)
                Me("FileExists") = value
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return Me("Locked")
            End Get
            Set(ByVal value As Boolean)
                Me("Locked") = value
            End Set
        End Property
    End Class
End Class
