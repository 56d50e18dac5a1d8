''' <summary>
''' Typed DataSet of the ATE font index: table [Index] of ATE-FontIndex.sdf, the rows that
''' ATEFontListView.LoadFonts lists through FntMgr.GetFontsIndex.
''' </summary>
Public Class FontIndexDataSet
    Inherits DataSet

    ''' <summary>
    ''' The column names match those in the SELECT in GetFontsIndex, which copies values by name.
    ''' There are five String columns, then DateCreated and DateChanged as DateTime.
    ''' </summary>
    Public Class IndexDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Index")
            For Each sCol As String In {"CLSID", "Name", "CreatedBy", "FontTyp", "CharList"}
                Columns.Add(sCol, GetType(String))
            Next
            Columns.Add("DateCreated", GetType(DateTime))
            Columns.Add("DateChanged", GetType(DateTime))
        End Sub

        ''' <summary>
        ''' Together with NewRowFromBuilder, this makes NewRow produce IndexRow objects, so rows of
        ''' this table can be cast to IndexRow for typed access.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(IndexRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New IndexRow(builder)
        End Function
    End Class

    Public Class IndexRow
        Inherits DataRow

        ''' <summary>
        ''' Rows are created only through the table's NewRow.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Each getter converts the stored column value with CStr or CDate on every read. Nothing
        ''' is cached in the row.
        ''' </summary>
        Public ReadOnly Property CLSID As String
            Get
                Return CStr(Me("CLSID"))
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return CStr(Me("Name"))
            End Get
        End Property
        Public ReadOnly Property CreatedBy As String
            Get
                Return CStr(Me("CreatedBy"))
            End Get
        End Property
        Public ReadOnly Property FontTyp As String
            Get
                Return CStr(Me("FontTyp"))
            End Get
        End Property
        Public ReadOnly Property CharList As String
            Get
                Return CStr(Me("CharList"))
            End Get
        End Property
        Public ReadOnly Property DateCreated As DateTime
            Get
                Return CDate(Me("DateCreated"))
            End Get
        End Property
        Public ReadOnly Property DateChanged As DateTime
            Get
                Return CDate(Me("DateChanged"))
            End Get
        End Property
    End Class
End Class

Namespace Fonts
    Partial Public Class FntMgr
        ''' <summary>
        ''' All rows of the ATE font index named by the setting ATE_FontIndexConnectionString.
        ''' </summary>
        Public Shared Function GetFontsIndex() As FontIndexDataSet.IndexDataTable
            ' A fresh table is filled from the SQL Server Compact database named by the
            ' connection-string setting, with every row of [Index].
            Dim tbl As New FontIndexDataSet.IndexDataTable
            Using conn As New SqlServerCe.SqlCeConnection(My.MySettings.Default("ATE_FontIndexConnectionString"))
                conn.Open()
                Using cmd As New SqlServerCe.SqlCeCommand("SELECT [CLSID], [Name], [CreatedBy], [DateCreated], [DateChanged], [FontTyp], [CharList] FROM [Index]", conn)
                    Using rdr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            Dim row As DataRow = tbl.NewRow()
                            For Each col As DataColumn In tbl.Columns
                                ' Copying by name means the table's column order need not match
                                ' the query's. DateCreated is the sixth table column but the
                                ' fourth selected.
                                row(col.ColumnName) = rdr(col.ColumnName)
                            Next
                            tbl.Rows.Add(row)
                        End While
                    End Using
                End Using
            End Using
            ' The connection is closed by now, and the rows stay in memory in the Added state,
            ' because AcceptChanges is not called.
            Return tbl
        End Function
    End Class
End Namespace
