'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public NotInheritable Class dbCustomersDataTable
    Inherits Global.System.Data.DataTable
    Implements Global.System.Collections.IEnumerable

    Private columnCUS_CustomerId As Global.System.Data.DataColumn

    Private columnCUS_BillName As Global.System.Data.DataColumn

    Private columnCUS_BillAddress As Global.System.Data.DataColumn

    Private columnCUS_BillCity As Global.System.Data.DataColumn

    Private columnCUS_BillState As Global.System.Data.DataColumn

    Private columnCUS_BillPostalCode As Global.System.Data.DataColumn

    Private columnCUS_BillPhone As Global.System.Data.DataColumn

    Private columnCUS_BillFax As Global.System.Data.DataColumn

    Private columnCUS_BillEMail As Global.System.Data.DataColumn

    Private columnCUS_BillContactName As Global.System.Data.DataColumn

    Public Sub New()
        MyBase.New()
        Me.TableName = "tblCustomers"
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    Public ReadOnly Property CUS_CustomerIdColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_CustomerId
        End Get
    End Property

    Public ReadOnly Property CUS_BillNameColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillName
        End Get
    End Property

    Public ReadOnly Property CUS_BillAddressColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillAddress
        End Get
    End Property

    Public ReadOnly Property CUS_BillCityColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillCity
        End Get
    End Property

    Public ReadOnly Property CUS_BillStateColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillState
        End Get
    End Property

    Public ReadOnly Property CUS_BillPostalCodeColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillPostalCode
        End Get
    End Property

    Public ReadOnly Property CUS_BillPhoneColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillPhone
        End Get
    End Property

    Public ReadOnly Property CUS_BillFaxColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillFax
        End Get
    End Property

    Public ReadOnly Property CUS_BillEMailColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillEMail
        End Get
    End Property

    Public ReadOnly Property CUS_BillContactNameColumn() As Global.System.Data.DataColumn
        Get
            Return Me.columnCUS_BillContactName
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As dbCustomersRow
        Get
            Return CType(Me.Rows(Index), dbCustomersRow)
        End Get
    End Property

    Public Event CustomerRowDeleted As CustomerRowDeletedEventHandler

    Public Event CustomerRowChanged As CustomerRowChangedEventHandler

    Public Overloads Sub AdddbCustomersRow(ByVal Row As dbCustomersRow)
        Me.Rows.Add(Row)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return Me.Rows.Count
        End Get
    End Property

    Public Function FindByCUS_CustomerId(ByVal CUS_CustomerId As String) As dbCustomersRow
        Return CType(Me.Rows.Find(CUS_CustomerId), dbCustomersRow)
    End Function

    Private Sub InitClass()
        Me.columnCUS_CustomerId = New Global.System.Data.DataColumn("CUS_CustomerId", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillName = New Global.System.Data.DataColumn("CUS_BillName", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillAddress = New Global.System.Data.DataColumn("CUS_BillAddress", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillCity = New Global.System.Data.DataColumn("CUS_BillCity", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillState = New Global.System.Data.DataColumn("CUS_BillState", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillPostalCode = New Global.System.Data.DataColumn("CUS_BillPostalCode", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillPhone = New Global.System.Data.DataColumn("CUS_BillPhone", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillFax = New Global.System.Data.DataColumn("CUS_BillFax", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillEMail = New Global.System.Data.DataColumn("CUS_BillEMail", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        Me.columnCUS_BillContactName = New Global.System.Data.DataColumn("CUS_BillContactName", GetType([String]), Nothing, Global.System.Data.MappingType.Element)
        MyBase.Columns.Add(Me.columnCUS_CustomerId)
        MyBase.Columns.Add(Me.columnCUS_BillName)
        MyBase.Columns.Add(Me.columnCUS_BillAddress)
        MyBase.Columns.Add(Me.columnCUS_BillCity)
        MyBase.Columns.Add(Me.columnCUS_BillState)
        MyBase.Columns.Add(Me.columnCUS_BillPostalCode)
        MyBase.Columns.Add(Me.columnCUS_BillPhone)
        MyBase.Columns.Add(Me.columnCUS_BillFax)
        MyBase.Columns.Add(Me.columnCUS_BillEMail)
        MyBase.Columns.Add(Me.columnCUS_BillContactName)
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("UniqueConstraint", Me.columnCUS_CustomerId, True))
        Me.columnCUS_CustomerId.AllowDBNull = False
        Me.columnCUS_CustomerId.Unique = True
        Me.columnCUS_CustomerId.MaxLength = 10
        Me.columnCUS_BillName.MaxLength = 100
        Me.columnCUS_BillName.AllowDBNull = False
        Me.columnCUS_BillAddress.MaxLength = 255
        Me.columnCUS_BillCity.MaxLength = 30
        Me.columnCUS_BillState.MaxLength = 30
        Me.columnCUS_BillPostalCode.MaxLength = 30
        Me.columnCUS_BillPhone.MaxLength = 20
        Me.columnCUS_BillFax.MaxLength = 20
        Me.columnCUS_BillEMail.MaxLength = 255
        Me.columnCUS_BillContactName.MaxLength = 100
    End Sub

    Public Function NewdbCustomersRow() As dbCustomersRow
        Return CType(Me.NewRow, dbCustomersRow)
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New dbCustomersRow(builder)
    End Function

    Protected Overrides Function GetRowType() As Global.System.Type
        Return GetType(dbCustomersRow)
    End Function

    Public Sub RemovedbCustomersRow(ByVal row As dbCustomersRow)
        Me.Rows.Remove(row)
    End Sub

    Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
        RaiseEvent CustomerRowDeleted(Me, e)
        MyBase.OnRowDeleted(e)
    End Sub

    Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
        RaiseEvent CustomerRowChanged(Me, e)
        MyBase.OnRowChanged(e)
    End Sub

    Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
        Return Me.Rows.GetEnumerator
    End Function

    Public Delegate Sub CustomerRowChangedEventHandler(ByVal sender As Object, ByVal e As Global.System.Data.DataRowChangeEventArgs)

    Public Delegate Sub CustomerRowDeletedEventHandler(ByVal sender As Object, ByVal e As Global.System.Data.DataRowChangeEventArgs)
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
Public NotInheritable Class dbCustomersRow
    Inherits Global.System.Data.DataRow

    Private _table As dbCustomersDataTable

    Public Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
        Me._table = CType(Me.Table, dbCustomersDataTable)
    End Sub

    Public Property CUS_CustomerId() As String
        Get
            Return CType(Me(Me._table.CUS_CustomerIdColumn), String)
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_CustomerIdColumn) = value
        End Set
    End Property

    Public Property CUS_BillName() As String
        Get
            If Me.IsCUS_BillNameNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillNameColumn), String).ToUpper
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillNameColumn) = value
        End Set
    End Property

    Public Property CUS_BillAddress() As String
        Get
            If Me.IsCUS_BillAddressNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillAddressColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillAddressColumn) = value
        End Set
    End Property

    Public Property CUS_BillCity() As String
        Get
            If Me.IsCUS_BillCityNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillCityColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillCityColumn) = value
        End Set
    End Property

    Public Property CUS_BillState() As String
        Get
            If Me.IsCUS_BillStateNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillStateColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillStateColumn) = value
        End Set
    End Property

    Public Property CUS_BillPostalCode() As String
        Get
            If Me.IsCUS_BillPostalCodeNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillPostalCodeColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillPostalCodeColumn) = value
        End Set
    End Property

    Public Property CUS_BillPhone() As String
        Get
            If Me.IsCUS_BillPhoneNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillPhoneColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillPhoneColumn) = value
        End Set
    End Property

    Public Property CUS_BillFax() As String
        Get
            If Me.IsCUS_BillFaxNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillFaxColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillFaxColumn) = value
        End Set
    End Property

    Public Property CUS_BillEMail() As String
        Get
            If Me.IsCUS_BillEMailNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillEMailColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillEMailColumn) = value
        End Set
    End Property

    Public Property CUS_BillContactName() As String
        Get
            If Me.IsCUS_BillContactNameNull Then
                Return String.Empty
            Else
                Return CType(Me(Me._table.CUS_BillContactNameColumn), String)
            End If
        End Get
        Set(ByVal value As String)
            Me(Me._table.CUS_BillContactNameColumn) = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return CUS_BillName
    End Function

    Public ReadOnly Property IsCUS_BillNameNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillNameColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillAddressNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillAddressColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillCityNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillCityColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillStateNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillStateColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillPostalCodeNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillPostalCodeColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillPhoneNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillPhoneColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillFaxNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillFaxColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillEMailNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillEMailColumn)
        End Get
    End Property

    Public ReadOnly Property IsCUS_BillContactNameNull() As Boolean
        Get
            Return Me.IsNull(Me._table.CUS_BillContactNameColumn)
        End Get
    End Property

    Public Sub SetCUS_BillNameNull()
        Me(Me._table.CUS_BillNameColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillAddressNull()
        Me(Me._table.CUS_BillAddressColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillCityNull()
        Me(Me._table.CUS_BillCityColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillStateNull()
        Me(Me._table.CUS_BillStateColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillPostalCodeNull()
        Me(Me._table.CUS_BillPostalCodeColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillPhoneNull()
        Me(Me._table.CUS_BillPhoneColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillFaxNull()
        Me(Me._table.CUS_BillFaxColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillEMailNull()
        Me(Me._table.CUS_BillEMailColumn) = Global.System.DBNull.Value
    End Sub

    Public Sub SetCUS_BillContactNameNull()
        Me(Me._table.CUS_BillContactNameColumn) = Global.System.DBNull.Value
    End Sub
End Class

#Region "Adapters"

Public NotInheritable Class dbCustomersDataTableAdapter
    Private Const ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Jet OLEDB:Database Password=<database-password>"
    Private Const dbName As String = "DEALERS.MDB"

    Private _adapter As System.Data.OleDb.OleDbDataAdapter

    Private _connection As System.Data.OleDb.OleDbConnection

    Public Sub New()
        Dim dbPath As String = System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Ralrilia Industries Ltd\AB Verifier"), dbName)
        If Not IO.File.Exists(dbPath) Then
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(dbPath))
            Dim installPath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, dbName)
            If IO.File.Exists(installPath) Then
                IO.File.Copy(installPath, dbPath)
            End If
        End If
        Me._connection = New System.Data.OleDb.OleDbConnection(String.Format(ConnectionString, dbPath))
        Me._adapter = New System.Data.OleDb.OleDbDataAdapter()
        Me.InitAdapter()
    End Sub

    Private Sub InitAdapter()
        Me._adapter = New System.Data.OleDb.OleDbDataAdapter()
        Dim tableMapping As System.Data.Common.DataTableMapping = New System.Data.Common.DataTableMapping()
        tableMapping.SourceTable = "Table"
        tableMapping.DataSetTable = "tblCustomers"
        tableMapping.ColumnMappings.Add("CUS_CustomerId", "CUS_CustomerId")
        tableMapping.ColumnMappings.Add("CUS_BillName", "CUS_BillName")
        tableMapping.ColumnMappings.Add("CUS_BillAddress", "CUS_BillAddress")
        tableMapping.ColumnMappings.Add("CUS_BillCity", "CUS_BillCity")
        tableMapping.ColumnMappings.Add("CUS_BillState", "CUS_BillState")
        tableMapping.ColumnMappings.Add("CUS_BillPostalCode", "CUS_BillPostalCode")
        tableMapping.ColumnMappings.Add("CUS_BillPhone", "CUS_BillPhone")
        tableMapping.ColumnMappings.Add("CUS_BillFax", "CUS_BillFax")
        tableMapping.ColumnMappings.Add("CUS_BillEMail", "CUS_BillEMail")
        tableMapping.ColumnMappings.Add("CUS_BillContactName", "CUS_BillContactName")
        Me._adapter.TableMappings.Add(tableMapping)
        Me._adapter.SelectCommand = New System.Data.OleDb.OleDbCommand()
        Me._adapter.SelectCommand.Connection = Me._connection
        Me._adapter.SelectCommand.CommandType = System.Data.CommandType.Text
        Me._adapter.SelectCommand.CommandText = "SELECT `CUS_CustomerId`, `CUS_BillName`, `CUS_BillAddress`, `CUS_BillCity`, `CUS_" & _
            "BillState`, `CUS_BillPostalCode`, `CUS_BillPhone`, `CUS_BillFax`, `CUS_BillEMail" & _
            "`, `CUS_BillContactName` FROM `tblCustomers`"

        Me._adapter.DeleteCommand = New System.Data.OleDb.OleDbCommand
        Me._adapter.DeleteCommand.Connection = Me._connection
        Me._adapter.DeleteCommand.CommandType = System.Data.CommandType.Text
        Me._adapter.DeleteCommand.CommandText = "DELETE FROM `tblCustomers` WHERE (`CUS_CustomerId` = ?)"
        Dim _param1 As New System.Data.OleDb.OleDbParameter( _
            "Original_CUS_CustomerId", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_CustomerId", System.Data.DataRowVersion.Original, False, Nothing)
        Me._adapter.DeleteCommand.Parameters.Add(_param1)
        Me._adapter.InsertCommand = New System.Data.OleDb.OleDbCommand
        Me._adapter.InsertCommand.Connection = Me._connection
        Me._adapter.InsertCommand.CommandType = System.Data.CommandType.Text
        Me._adapter.InsertCommand.CommandText = "INSERT INTO `tblCustomers` (`CUS_CustomerId`, `CUS_BillName`, `CUS_BillAddress`," & _
            " `CUS_BillCity`, `CUS_BillState`, `CUS_BillPostalCode`, `CUS_BillPhone`, `CUS_Bi" & _
            "llFax`, `CUS_BillEMail`, `CUS_BillContactName`) VALUES (?, ?, ?, ?, ?, ?, ?, ?, " & _
            "?, ?)"
        Dim _param2 As New System.Data.OleDb.OleDbParameter( _
            "CUS_CustomerId", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_CustomerId", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param2)
        Dim _param3 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillName", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillName", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param3)
        Dim _param4 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillAddress", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillAddress", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param4)
        Dim _param5 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillCity", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillCity", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param5)
        Dim _param6 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillState", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillState", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param6)
        Dim _param7 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillPostalCode", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillPostalCode", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param7)
        Dim _param8 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillPhone", System.Data.OleDb.OleDbType.VarWChar, 20, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillPhone", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param8)
        Dim _param9 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillFax", System.Data.OleDb.OleDbType.VarWChar, 20, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillFax", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param9)
        Dim _param10 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillEMail", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillEMail", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param10)
        Dim _param11 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillContactName", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillContactName", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.InsertCommand.Parameters.Add(_param11)
        Me._adapter.UpdateCommand = New System.Data.OleDb.OleDbCommand
        Me._adapter.UpdateCommand.Connection = Me._connection
        Me._adapter.UpdateCommand.CommandType = System.Data.CommandType.Text
        Me._adapter.UpdateCommand.CommandText = "UPDATE `tblCustomers` SET `CUS_CustomerId` = ?, `CUS_BillName` = ?, `CUS_BillAddr" & _
            "ess` = ?, `CUS_BillCity` = ?, `CUS_BillState` = ?, `CUS_BillPostalCode` = ?, `CU" & _
            "S_BillPhone` = ?, `CUS_BillFax` = ?, `CUS_BillEMail` = ?, `CUS_BillContactName` " & _
            "= ? WHERE (`CUS_CustomerId` = ?)"
        Dim _param12 As New System.Data.OleDb.OleDbParameter( _
            "CUS_CustomerId", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_CustomerId", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param12)
        Dim _param13 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillName", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillName", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param13)
        Dim _param14 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillAddress", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillAddress", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param14)
        Dim _param15 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillCity", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillCity", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param15)
        Dim _param16 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillState", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillState", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param16)
        Dim _param17 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillPostalCode", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillPostalCode", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param17)
        Dim _param18 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillPhone", System.Data.OleDb.OleDbType.VarWChar, 20, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillPhone", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param18)
        Dim _param19 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillFax", System.Data.OleDb.OleDbType.VarWChar, 20, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillFax", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param19)
        Dim _param20 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillEMail", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillEMail", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param20)
        Dim _param21 As New System.Data.OleDb.OleDbParameter( _
            "CUS_BillContactName", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_BillContactName", System.Data.DataRowVersion.Current, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param21)
        Dim _param22 As New System.Data.OleDb.OleDbParameter( _
            "Original_CUS_CustomerId", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, _
            CType(0, Byte), CType(0, Byte), "CUS_CustomerId", System.Data.DataRowVersion.Original, False, Nothing)
        Me._adapter.UpdateCommand.Parameters.Add(_param22)
    End Sub

    Public Function Fill(ByVal dataTable As dbCustomersDataTable) As Integer
        Return Me._adapter.Fill(dataTable)
    End Function

    Public Function Update(ByVal dataTable As dbCustomersDataTable) As Integer
        Return Me._adapter.Update(dataTable)
    End Function

    Public Function Update(ByVal dataRow As dbCustomersRow) As Integer
        Return Me._adapter.Update(New System.Data.DataRow() {dataRow})
    End Function

    Public Function Update(ByVal dataRows() As dbCustomersRow) As Integer
        Return Me._adapter.Update(dataRows)
    End Function
End Class

#End Region
