' Stand-in for ComponentOne DataObjects (C1.Data), written from the parts' own calls.
' A C1DataSet takes its tables from the application's schema class: the type SchemaClassName in
' the assembly DataLibrary (Syvoza.slDataLibrary.DataClass in slDataLibrary). That class is read
' late bound and gives:
'   Shared Function GetDataSetDef(name As String) As System.Data.DataSet
'       one DataTable per table view or table, its fields as typed columns, ExtendedProperties
'       "Source" (the server table or view read and written) and "Key" (the fields, comma
'       separated, that find a row on the server; an AutoIncrement key is the server's identity),
'       and its DataRelations;
'   Shared ReadOnly Property ConnectionString As String.
' Fill runs SELECT on each source through System.Data.SqlClient with the filter conditions of
' the caller and of BeforeFill; Update writes added, changed and deleted rows back with
' parameterized INSERT/UPDATE/DELETE; WriteXml/ReadXml keep and reload the rows. A column marked
' "Local" in its ExtendedProperties is the client's only: neither read nor written.
' C1DataView shows one table, filtered and sorted through a System.Data.DataView, as a list that
' grids, lists and bindings read (IBindingList/ITypedList); its items are SimpleTableRow.
' Bound to as a whole (IListSource), a C1DataSet lists each table view as "_Name", its IsDefault
' C1DataView; an item of a view lists each relation "parent - child" of it as its parent row.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Reflection

Namespace C1.Data

	Public Enum DataRowStateEnum
		Unchanged = 2
		Added = 4
		Deleted = 8
		Modified = 16
		DataRowDeleted = Deleted
		RowModified = Modified
	End Enum

	Public Delegate Sub FillEventHandler(ByVal sender As Object, ByVal e As FillEventArgs)
	Public Delegate Sub PositionChangeEventHandler(ByVal sender As Object, ByVal e As PositionChangeEventArgs)

	Public Class FillEventArgs
		Inherits EventArgs

		Private ReadOnly _filter As FilterConditions

		Public Sub New(ByVal filter As FilterConditions)
			_filter = filter
		End Sub

		Public ReadOnly Property Filter() As FilterConditions
			Get
				Return _filter
			End Get
		End Property
	End Class

	Public Class PositionChangeEventArgs
		Inherits EventArgs

		Private ReadOnly _position As Integer

		Public Sub New(ByVal position As Integer)
			_position = position
		End Sub

		Public ReadOnly Property Position() As Integer
			Get
				Return _position
			End Get
		End Property
	End Class

	''' <summary>A table view of a dataset, as handed to a FilterCondition.</summary>
	Public Class TableView
		Friend ReadOnly DataSet As C1DataSet
		Friend ReadOnly Name As String

		Friend Sub New(ByVal ds As C1DataSet, ByVal name As String)
			DataSet = ds
			Me.Name = name
		End Sub
	End Class

	''' <summary>A WHERE fragment, in the server's SQL, for one table view of a dataset. Given
	''' values, each {n} of it stands for the n-th value, sent as an SqlParameter (a list that
	''' is not a string as one parameter per item, comma separated).</summary>
	Public Class FilterCondition
		Friend ReadOnly TableName As String
		Friend ReadOnly Condition As String
		Friend ReadOnly Values As Object()

		Public Sub New(ByVal ds As C1DataSet, ByVal tableName As String, ByVal condition As String, ByVal ParamArray values As Object())
			Me.TableName = tableName
			Me.Condition = condition
			Me.Values = values
		End Sub

		''' <summary>The condition as sent by cmd, its values bound to cmd's parameters.</summary>
		Friend Function Bind(ByVal cmd As SqlCommand) As String
			If Values.Length = 0 Then Return Condition
			Dim names As New List(Of String)
			For Each v As Object In Values
				Dim items As IEnumerable = If(TypeOf v Is String, Nothing, TryCast(v, IEnumerable))
				Dim list As New List(Of String)
				For Each item As Object In If(items, {v})
					list.Add("@f" & cmd.Parameters.Count)
					cmd.Parameters.AddWithValue(list.Last, item)
				Next
				names.Add(String.Join(",", list))
			Next
			Return String.Format(Condition, names.ToArray())
		End Function

		Public Sub New(ByVal tableView As TableView, ByVal condition As String)
			Me.New(tableView.DataSet, tableView.Name, condition)
		End Sub
	End Class

	Public Class FilterConditions
		Inherits System.Collections.ObjectModel.Collection(Of FilterCondition)
	End Class

	''' <summary>Connections of the dataset's schema: the first one may be set to an open
	''' connection and its transaction, which Fill and Update then use.</summary>
	Public Class C1Schema
		Private ReadOnly _connections As New List(Of C1Connection)(New C1Connection() {New C1Connection})

		Public ReadOnly Property Connections(ByVal index As Integer) As C1Connection
			Get
				Return _connections(index)
			End Get
		End Property
	End Class

	Public Class C1Connection
		Public Property DbConnection As IDbConnection
		Public Property DbTransaction As IDbTransaction
	End Class

	<DefaultEvent("BeforeFill")>
	Public Class C1DataSet
		Inherits Component
		Implements ISupportInitialize, IListSource, ICurrencyManagerProvider

		Private _data As DataSet
		Private _schemaType As Type
		Private _dataSetDef As String = ""
		Private _locale As CultureInfo = CultureInfo.CurrentCulture
		Private _caseSensitive As Boolean
		Private _enforceConstraints As Boolean = True
		Private ReadOnly _schema As New C1Schema

		Public Event BeforeFill As FillEventHandler

		Public Property DataLibrary As String = ""
		Public Property DataLibraryUrl As String = ""
		Public Property SchemaClassName As String = ""
		Public Property SchemaDef As Object
		Public Property FillOnRequest As Boolean
		Public Property Name As String = ""
		Public Property BindingContextCtrl As Control

		Public Property DataSetDef() As String
			Get
				Return _dataSetDef
			End Get
			Set(ByVal value As String)
				If value <> _dataSetDef Then
					_dataSetDef = value
					_data = Nothing
				End If
			End Set
		End Property

		Public Property Locale() As CultureInfo
			Get
				Return _locale
			End Get
			Set(ByVal value As CultureInfo)
				_locale = value
				If _data IsNot Nothing Then _data.Locale = value
			End Set
		End Property

		Public Property CaseSensitive() As Boolean
			Get
				Return _caseSensitive
			End Get
			Set(ByVal value As Boolean)
				_caseSensitive = value
				If _data IsNot Nothing Then _data.CaseSensitive = value
			End Set
		End Property

		Public Property EnforceConstraints() As Boolean
			Get
				Return _enforceConstraints
			End Get
			Set(ByVal value As Boolean)
				_enforceConstraints = value
				If _data IsNot Nothing Then _data.EnforceConstraints = value
			End Set
		End Property

		Public ReadOnly Property Schema() As C1Schema
			Get
				Return _schema
			End Get
		End Property

		''' <summary>The rows, built from the schema's DataSetDef on first use; Nothing while the
		''' dataset is not yet defined (during InitializeComponent).</summary>
		Friend ReadOnly Property Data() As DataSet
			Get
				If _data Is Nothing AndAlso _dataSetDef <> "" AndAlso SchemaClassName <> "" Then
					Dim ds As DataSet = CType(SchemaType.InvokeMember("GetDataSetDef", BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {_dataSetDef}), DataSet)
					If ds Is Nothing Then Throw New ArgumentException("DataSetDef inconnu : " & _dataSetDef)
					ds.Locale = _locale
					ds.CaseSensitive = _caseSensitive
					ds.EnforceConstraints = _enforceConstraints
					_data = ds
				End If
				Return _data
			End Get
		End Property

		Private ReadOnly Property SchemaType() As Type
			Get
				If _schemaType Is Nothing Then
					For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
						_schemaType = a.GetType(SchemaClassName)
						If _schemaType IsNot Nothing Then Exit For
					Next
					If _schemaType Is Nothing Then _schemaType = Assembly.Load(DataLibrary).GetType(SchemaClassName, True)
				End If
				Return _schemaType
			End Get
		End Property

		' Bindings to the dataset name a table view "_Name": its default C1DataView (IsDefault).
		Friend ReadOnly DefaultViews As New Dictionary(Of String, C1DataView)

		Private ReadOnly Property ContainsListCollection() As Boolean Implements IListSource.ContainsListCollection
			Get
				Return True
			End Get
		End Property

		Private Function GetList() As IList Implements IListSource.GetList
			Return _list
		End Function

		Private ReadOnly _list As IList = New ViewList(Me)
		Private ReadOnly _context As New BindingContext
		Private ReadOnly _related As New Dictionary(Of String, C1DataView)

		''' <summary>Bindings to the dataset share one currency manager per path, in the context of
		''' BindingContextCtrl (else the dataset's own): "_Name" that of its default view, "_Name.parent -
		''' child" that of the parent view limited to the parent of the current item, empty while there is
		''' none (Mono's own related managers read the current item, and fail on an empty list).</summary>
		Private Function GetRelatedCurrencyManager(ByVal dataMember As String) As CurrencyManager Implements ICurrencyManagerProvider.GetRelatedCurrencyManager
			Dim context As BindingContext = If(BindingContextCtrl?.BindingContext, _context)
			Dim dot As Integer = dataMember.LastIndexOf("."c)
			If dataMember = "" Then Return CType(context(GetList()), CurrencyManager)
			If dot < 0 Then Return CType(context(DefaultView(dataMember.Substring(1))), CurrencyManager)
			If Not _related.ContainsKey(dataMember) Then
				Dim parent As CurrencyManager = GetRelatedCurrencyManager(dataMember.Substring(0, dot))
				_related(dataMember) = CType(parent.List, C1DataView).RelatedView(dataMember.Substring(dot + 1), parent)
			End If
			Return CType(context(_related(dataMember)), CurrencyManager)
		End Function

		Private ReadOnly Property CurrencyManager() As CurrencyManager Implements ICurrencyManagerProvider.CurrencyManager
			Get
				Return GetRelatedCurrencyManager("")
			End Get
		End Property

		Friend Function DefaultView(ByVal name As String) As C1DataView
			If Not DefaultViews.ContainsKey(name) Then DefaultViews(name) = New C1DataView With {.DataSet = Me, .TableViewName = name}
			Return DefaultViews(name)
		End Function

		''' <summary>The dataset as bindings see it: one item whose properties are its table views.</summary>
		Private Class ViewList
			Inherits ArrayList
			Implements ITypedList

			Private ReadOnly _ds As C1DataSet

			Public Sub New(ByVal ds As C1DataSet)
				_ds = ds
				Add(ds)
			End Sub

			Public Function GetItemProperties(ByVal listAccessors As PropertyDescriptor()) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
				If listAccessors IsNot Nothing AndAlso listAccessors.Length > 0 Then
					Return _ds.DefaultView(listAccessors(0).Name.Substring(1)).GetItemProperties(listAccessors.Skip(1).ToArray())
				End If
				Dim props As New List(Of PropertyDescriptor)
				If _ds.Data IsNot Nothing Then
					For Each t As DataTable In _ds.Data.Tables
						Dim name As String = t.TableName
						props.Add(New ListDescriptor("_" & name, GetType(C1DataSet), Function(o) _ds.DefaultView(name)))
					Next
				End If
				Return New PropertyDescriptorCollection(props.ToArray())
			End Function

			Public Function GetListName(ByVal listAccessors As PropertyDescriptor()) As String Implements ITypedList.GetListName
				Return _ds.DataSetDef
			End Function
		End Class

		Friend Function Table(ByVal name As String) As DataTable
			If Data Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
			Dim t As DataTable = Data.Tables(name)
			If t Is Nothing Then Throw New ArgumentException(String.Format("Table {0} absente de {1}", name, _dataSetDef))
			Return t
		End Function

		Public Sub Fill()
			DoFill(New FilterConditions, Nothing, False)
		End Sub

		Public Sub Fill(ByVal ParamArray tableViews As String())
			DoFill(New FilterConditions, tableViews, False)
		End Sub

		Public Sub Fill(ByVal condition As FilterCondition, ByVal ParamArray tableViews As String())
			DoFill(New FilterConditions From {condition}, tableViews, False)
		End Sub

		''' <param name="merge">True adds the rows read to those already held; False (what the
		''' callers pass) replaces the rows of the tables filled.</param>
		Public Sub Fill(ByVal condition As FilterCondition, ByVal merge As Boolean)
			DoFill(New FilterConditions From {condition}, Nothing, merge)
		End Sub

		Public Sub Fill(ByVal conditions As FilterConditions, ByVal ParamArray tableViews As String())
			DoFill(conditions, tableViews, False)
		End Sub

		Public Sub Fill(ByVal conditions As FilterConditions, ByVal merge As Boolean)
			DoFill(conditions, Nothing, merge)
		End Sub

		Private Sub DoFill(ByVal conditions As FilterConditions, ByVal tableViews As String(), ByVal merge As Boolean)
			Dim e As New FillEventArgs(New FilterConditions)
			For Each c As FilterCondition In conditions
				e.Filter.Add(c)
			Next
			RaiseEvent BeforeFill(Me, e)

			Dim tables As New List(Of DataTable)
			If tableViews Is Nothing OrElse tableViews.Length = 0 Then
				For Each t As DataTable In Data.Tables
					tables.Add(t)
				Next
			Else
				For Each n As String In tableViews
					tables.Add(Table(n))
				Next
			End If

			Using cx As New ConnectionUse(Me)
				For Each t As DataTable In tables
					Dim fields As New List(Of String)
					Dim cols As New List(Of DataColumn)
					For Each col As DataColumn In t.Columns
						If IsServerField(col) Then
							cols.Add(col)
							fields.Add("[" & col.ColumnName & "]")
						End If
					Next
					Dim sql As String = "SELECT " & String.Join(", ", fields) & " FROM " & CStr(t.ExtendedProperties("Source"))
					Dim where As New List(Of String)
					Using cmd As SqlCommand = cx.Command("")
						For Each c As FilterCondition In e.Filter
							If String.Equals(c.TableName, t.TableName, StringComparison.OrdinalIgnoreCase) AndAlso Not String.IsNullOrEmpty(c.Condition) Then where.Add("(" & c.Bind(cmd) & ")")
						Next
						If where.Count > 0 Then sql &= " WHERE " & String.Join(" AND ", where)
						cmd.CommandText = sql
						Using rd As SqlDataReader = cmd.ExecuteReader()
							If Not merge Then t.Clear()
							t.BeginLoadData()
							While rd.Read()
								Dim r As DataRow = t.NewRow()
								For i As Integer = 0 To cols.Count - 1
									r(cols(i)) = rd.GetValue(i)
								Next
								t.Rows.Add(r)
							End While
							t.EndLoadData()
							t.AcceptChanges()
						End Using
					End Using
				Next
			End Using
		End Sub

		''' <summary>Writes the added, changed and deleted rows to their sources, in one
		''' transaction: the schema connection's when one is set, else its own.</summary>
		Public Sub Update()
			If Data Is Nothing OrElse Not Data.HasChanges() Then Return
			Dim done As New List(Of DataRow)
			Using cx As New ConnectionUse(Me)
				Try
					' Parents are inserted and changed before their children, children deleted first.
					' A table view without a key is not written.
					For Each t As DataTable In Data.Tables
						If CStr(t.ExtendedProperties("Key")) = "" Then Continue For
						For Each r As DataRow In t.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
							WriteRow(cx, r)
							done.Add(r)
						Next
					Next
					For i As Integer = Data.Tables.Count - 1 To 0 Step -1
						If CStr(Data.Tables(i).ExtendedProperties("Key")) = "" Then Continue For
						For Each r As DataRow In Data.Tables(i).Select("", "", DataViewRowState.Deleted)
							WriteRow(cx, r)
							done.Add(r)
						Next
					Next
					cx.Commit()
				Catch
					cx.Rollback()
					Throw
				End Try
			End Using
			For Each r As DataRow In done
				r.AcceptChanges()
			Next
		End Sub

		Private Shared Sub WriteRow(ByVal cx As ConnectionUse, ByVal r As DataRow)
			Dim t As DataTable = r.Table
			Dim source As String = CStr(t.ExtendedProperties("Source"))
			Dim keys As String() = CStr(t.ExtendedProperties("Key")).Split(","c)
			Dim cmd As SqlCommand = cx.Command("")
			Dim where As New List(Of String)
			If r.RowState <> DataRowState.Added Then
				For Each k As String In keys
					k = k.Trim()
					where.Add("[" & k & "] = @k_" & k)
					cmd.Parameters.AddWithValue("@k_" & k, r(k, DataRowVersion.Original))
				Next
			End If
			Dim identity As DataColumn = Nothing
			Dim cols As New List(Of DataColumn)
			For Each col As DataColumn In t.Columns
				If col.AutoIncrement Then
					identity = col
				ElseIf IsServerField(col) Then
					cols.Add(col)
				End If
			Next
			Select Case r.RowState
				Case DataRowState.Added
					Dim names As New List(Of String), params As New List(Of String)
					For Each col As DataColumn In cols
						names.Add("[" & col.ColumnName & "]")
						params.Add("@p" & col.Ordinal)
						cmd.Parameters.AddWithValue("@p" & col.Ordinal, r(col))
					Next
					cmd.CommandText = "INSERT INTO " & source & " (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", params) & ")"
					If identity IsNot Nothing Then
						cmd.CommandText &= "; SELECT CAST(SCOPE_IDENTITY() AS int)"
						Dim id As Object = cmd.ExecuteScalar()
						' The children of the new row take its number too.
						For Each rel As DataRelation In t.ChildRelations
							If rel.ParentColumns(0) Is identity Then
								For Each child As DataRow In r.GetChildRows(rel)
									child(rel.ChildColumns(0)) = id
								Next
							End If
						Next
						r(identity) = id
					Else
						cmd.ExecuteNonQuery()
					End If
				Case DataRowState.Modified
					Dim sets As New List(Of String)
					For Each col As DataColumn In cols
						sets.Add("[" & col.ColumnName & "] = @p" & col.Ordinal)
						cmd.Parameters.AddWithValue("@p" & col.Ordinal, r(col))
					Next
					cmd.CommandText = "UPDATE " & source & " SET " & String.Join(", ", sets) & " WHERE " & String.Join(" AND ", where)
					cmd.ExecuteNonQuery()
				Case DataRowState.Deleted
					cmd.CommandText = "DELETE FROM " & source & " WHERE " & String.Join(" AND ", where)
					cmd.ExecuteNonQuery()
			End Select
		End Sub

		''' <summary>A field the server holds: not "Local" to the client.</summary>
		Private Shared Function IsServerField(ByVal col As DataColumn) As Boolean
			Return Not col.ExtendedProperties.ContainsKey("Local")
		End Function

		Public Function HasChanges() As Boolean
			Return Data IsNot Nothing AndAlso Data.HasChanges()
		End Function

		Public Sub RejectChanges()
			If Data IsNot Nothing Then Data.RejectChanges()
		End Sub

		Public Sub Clear()
			If Data IsNot Nothing Then Data.Clear()
		End Sub

		''' <summary>A dataset holding only the rows of the given tables in the given state, or
		''' Nothing when there are none.</summary>
		Public Function GetChanges(ByVal tableViews As String(), ByVal state As DataRowStateEnum) As C1DataSet
			Dim res As New C1DataSet
			res.DataLibrary = DataLibrary
			res.SchemaClassName = SchemaClassName
			res._schemaType = _schemaType
			res._schema.Connections(0).DbConnection = _schema.Connections(0).DbConnection
			res._schema.Connections(0).DbTransaction = _schema.Connections(0).DbTransaction
			res._dataSetDef = _dataSetDef
			res._data = Data.Clone()
			Dim found As Boolean
			For Each n As String In tableViews
				For Each r As DataRow In Table(n).Rows
					If (CInt(r.RowState) And CInt(state)) <> 0 Then
						res._data.Tables(n).ImportRow(r)
						found = True
					End If
				Next
			Next
			If Not found Then Return Nothing
			Return res
		End Function

		Public Sub WriteXml(ByVal fileName As String)
			Data.WriteXml(fileName)
		End Sub

		''' <summary>Replaces the rows with those of a file written by WriteXml.</summary>
		Public Sub ReadXml(ByVal fileName As String)
			Data.Clear()
			Data.ReadXml(fileName, XmlReadMode.IgnoreSchema)
			Data.AcceptChanges()
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub

		''' <summary>The connection a Fill or Update works on: the schema's open one with its
		''' transaction, else a new one on the schema's connection string, in its own transaction.</summary>
		Private NotInheritable Class ConnectionUse
			Implements IDisposable

			Private ReadOnly _cx As SqlConnection
			Private ReadOnly _tx As SqlTransaction
			Private ReadOnly _own As Boolean

			Public Sub New(ByVal ds As C1DataSet)
				Dim c As C1Connection = ds._schema.Connections(0)
				If c.DbConnection IsNot Nothing AndAlso c.DbConnection.State = ConnectionState.Open Then
					_cx = CType(c.DbConnection, SqlConnection)
					_tx = CType(c.DbTransaction, SqlTransaction)
				Else
					Dim cs As String = CStr(ds.SchemaType.InvokeMember("ConnectionString", BindingFlags.GetProperty Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, Nothing))
					_cx = New SqlConnection(cs)
					_cx.Open()
					_tx = _cx.BeginTransaction()
					_own = True
				End If
			End Sub

			Public Function Command(ByVal sql As String) As SqlCommand
				Return New SqlCommand(sql, _cx, _tx)
			End Function

			Public Sub Commit()
				If _own Then _tx.Commit()
			End Sub

			Public Sub Rollback()
				If _own AndAlso _tx.Connection IsNot Nothing Then _tx.Rollback()
			End Sub

			Public Sub Dispose() Implements IDisposable.Dispose
				If _own Then
					_tx.Dispose()
					_cx.Dispose()
				End If
			End Sub
		End Class
	End Class

	''' <summary>A row of a C1DataSet table.</summary>
	Public Class C1DataRow
		Friend ReadOnly Row As DataRow

		Friend Sub New(ByVal row As DataRow)
			Me.Row = row
		End Sub

		Default Public Property Item(ByVal field As String) As Object
			Get
				Return Row(field)
			End Get
			Set(ByVal value As Object)
				Row(field) = If(value, DBNull.Value)
			End Set
		End Property

		Default Public Property Item(ByVal index As Integer) As Object
			Get
				Return Row(index)
			End Get
			Set(ByVal value As Object)
				Row(index) = If(value, DBNull.Value)
			End Set
		End Property

		''' <summary>A new row deleted before any Update has left its table: it reads Deleted.</summary>
		Public ReadOnly Property RowState() As DataRowStateEnum
			Get
				If Row.RowState = DataRowState.Detached Then Return DataRowStateEnum.Deleted
				Return CType(Row.RowState, DataRowStateEnum)
			End Get
		End Property

		Public Sub BeginEdit()
			Row.BeginEdit()
		End Sub

		Public Sub EndEdit()
			Row.EndEdit()
		End Sub

		Public Sub CancelEdit()
			Row.CancelEdit()
		End Sub

		Public Sub Delete()
			Row.Delete()
		End Sub

		''' <summary>The rows of every child relation of this row's table.</summary>
		Public Function GetChildRows() As C1DataRow()
			Dim res As New List(Of C1DataRow)
			For Each rel As DataRelation In Row.Table.ChildRelations
				For Each r As DataRow In Row.GetChildRows(rel)
					res.Add(New C1DataRow(r))
				Next
			Next
			Return res.ToArray()
		End Function

		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			Return TypeOf obj Is C1DataRow AndAlso CType(obj, C1DataRow).Row Is Row
		End Function

		Public Overrides Function GetHashCode() As Integer
			Return Row.GetHashCode()
		End Function
	End Class

	''' <summary>An item of a C1DataView list, as grids, lists and bindings see it: its properties
	''' are the fields of the row.</summary>
	Public Class SimpleTableRow
		Implements ICustomTypeDescriptor

		Private ReadOnly _row As C1DataRow
		Private ReadOnly _view As C1DataView

		Friend Sub New(ByVal row As C1DataRow, ByVal view As C1DataView)
			_row = row
			_view = view
		End Sub

		Public ReadOnly Property DataRow() As C1DataRow
			Get
				Return _row
			End Get
		End Property

		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			Return TypeOf obj Is SimpleTableRow AndAlso CType(obj, SimpleTableRow)._row.Equals(_row)
		End Function

		Public Overrides Function GetHashCode() As Integer
			Return _row.GetHashCode()
		End Function

		Private Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
			Return _view.GetItemProperties(Nothing)
		End Function

		Private Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
			Return _view.GetItemProperties(Nothing)
		End Function

		Private Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
			Return Me
		End Function

		Private Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
			Return AttributeCollection.Empty
		End Function

		Private Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
			Return Nothing
		End Function

		Private Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
			Return Nothing
		End Function

		Private Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
			Return Nothing
		End Function

		Private Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
			Return Nothing
		End Function

		Private Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
			Return Nothing
		End Function

		Private Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
			Return Nothing
		End Function

		Private Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
			Return EventDescriptorCollection.Empty
		End Function

		Private Function GetEvents(ByVal attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
			Return EventDescriptorCollection.Empty
		End Function
	End Class

	''' <summary>The table behind a view: Fields are its columns.</summary>
	Public Class C1DataTable
		Private ReadOnly _table As DataTable

		Friend Sub New(ByVal table As DataTable)
			_table = table
		End Sub

		Public ReadOnly Property Fields() As DataColumnCollection
			Get
				Return _table.Columns
			End Get
		End Property
	End Class

	''' <summary>One table (TableViewName, else TableName) of a C1DataSet, filtered by RowFilter and
	''' ordered by Sort.</summary>
	Public Class C1DataView
		Inherits Component
		Implements IBindingList, ITypedList, ISupportInitialize

		Private _ds As C1DataSet
		Private _tableViewName As String = ""
		Private _tableName As String = ""
		Private _sort As String = ""
		Private _rowFilter As String = ""
		Private _view As DataView
		Private _bindingContextCtrl As Control
		Private _cm As CurrencyManager
		Private _position As Integer

		Public Event ListChanged As ListChangedEventHandler Implements IBindingList.ListChanged
		Public Event PositionChanged As PositionChangeEventHandler

		Public Property AllowAddNew As Boolean = True
		Public Property AllowDelete As Boolean = True
		Public Property [ReadOnly] As Boolean
		Public Property AutoRefresh As Boolean = True
		Public Property IsDefault As Boolean

		Public Property DataSet() As C1DataSet
			Get
				Return _ds
			End Get
			Set(ByVal value As C1DataSet)
				_ds = value
				Reset()
			End Set
		End Property

		Public Property TableViewName() As String
			Get
				Return _tableViewName
			End Get
			Set(ByVal value As String)
				_tableViewName = If(value, "")
				Reset()
			End Set
		End Property

		Public Property TableName() As String
			Get
				Return _tableName
			End Get
			Set(ByVal value As String)
				_tableName = If(value, "")
				Reset()
			End Set
		End Property

		Public Property Sort() As String
			Get
				Return _sort
			End Get
			Set(ByVal value As String)
				_sort = If(value, "")
				If _view IsNot Nothing Then _view.Sort = _sort
			End Set
		End Property

		Public Property RowFilter() As String
			Get
				Return _rowFilter
			End Get
			Set(ByVal value As String)
				_rowFilter = If(value, "")
				If _view IsNot Nothing Then _view.RowFilter = _rowFilter
			End Set
		End Property

		Public Property BindingContextCtrl() As Control
			Get
				Return _bindingContextCtrl
			End Get
			Set(ByVal value As Control)
				UnhookCurrency()
				_bindingContextCtrl = value
				HookCurrency()
			End Set
		End Property

		Public ReadOnly Property TableView() As TableView
			Get
				Return New TableView(_ds, ViewName)
			End Get
		End Property

		Public ReadOnly Property DataTable() As C1DataTable
			Get
				Return New C1DataTable(View.Table)
			End Get
		End Property

		Private ReadOnly Property ViewName() As String
			Get
				Return If(_tableViewName <> "", _tableViewName, _tableName)
			End Get
		End Property

		''' <summary>The filtered, sorted rows; Nothing until the dataset and the table are set.</summary>
		Private ReadOnly Property View() As DataView
			Get
				If _view Is Nothing AndAlso _ds IsNot Nothing AndAlso ViewName <> "" Then
					Dim t As DataTable = _ds.Table(ViewName)
					If t IsNot Nothing Then
						_view = New DataView(t, _rowFilter, _sort, DataViewRowState.CurrentRows)
						AddHandler _view.ListChanged, AddressOf View_ListChanged
						' A binding made before the dataset was defined learns the fields now.
						RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.PropertyDescriptorChanged, -1))
						RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.Reset, -1))
					End If
				End If
				Return _view
			End Get
		End Property

		Private Sub Reset()
			If _view IsNot Nothing Then
				RemoveHandler _view.ListChanged, AddressOf View_ListChanged
				_view = Nothing
				RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.PropertyDescriptorChanged, -1))
				RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.Reset, -1))
			End If
		End Sub

		Private Sub View_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
			RaiseEvent ListChanged(Me, e)
		End Sub

		Public ReadOnly Property Count() As Integer Implements ICollection.Count
			Get
				Return If(View Is Nothing, 0, View.Count)
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataRow
			Get
				Return New C1DataRow(View(index).Row)
			End Get
		End Property

		''' <summary>A new row, already in the table (RowState Added).</summary>
		Public Function AddNew() As C1DataRow
			Dim r As DataRow = View.Table.NewRow()
			View.Table.Rows.Add(r)
			Return New C1DataRow(r)
		End Function

		Public Sub Delete(ByVal index As Integer)
			Item(index).Delete()
		End Sub

		''' <summary>Index of the first row whose Sort fields (the table's key when there is no
		''' Sort) hold the given values, or -1.</summary>
		Public Function Find(ByVal key As Object) As Integer
			Dim keys As Object() = If(TypeOf key Is Object(), CType(key, Object()), New Object() {key})
			Dim fields As String
			If _sort <> "" Then
				fields = _sort
			Else
				fields = CStr(View.Table.ExtendedProperties("Key"))
			End If
			Dim cols As New List(Of DataColumn)
			For Each f As String In fields.Split(","c)
				f = f.Trim()
				If f.EndsWith(" DESC", StringComparison.OrdinalIgnoreCase) Then f = f.Substring(0, f.Length - 5)
				If f.EndsWith(" ASC", StringComparison.OrdinalIgnoreCase) Then f = f.Substring(0, f.Length - 4)
				cols.Add(View.Table.Columns(f.Trim().Trim("["c, "]"c)))
			Next
			For i As Integer = 0 To View.Count - 1
				Dim ok As Boolean = True
				For k As Integer = 0 To keys.Length - 1
					Dim v As Object = View(i).Row(cols(k))
					If v Is DBNull.Value OrElse keys(k) Is Nothing OrElse keys(k) Is DBNull.Value Then
						ok = v Is DBNull.Value AndAlso (keys(k) Is Nothing OrElse keys(k) Is DBNull.Value)
					Else
						ok = If(TypeOf v Is String, String.Compare(CStr(v), CStr(keys(k)), Not View.Table.CaseSensitive, View.Table.Locale), Comparer.Default.Compare(v, Convert.ChangeType(keys(k), cols(k).DataType, View.Table.Locale))) = 0
					End If
					If Not ok Then Exit For
				Next
				If ok Then Return i
			Next
			Return -1
		End Function

		Public Sub Refresh()
			RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.Reset, -1))
		End Sub

		Public Sub Refresh(ByVal keepPosition As Boolean)
			Refresh()
		End Sub

		''' <summary>The current row of the BindingContextCtrl's currency manager.</summary>
		Public ReadOnly Property Position() As Integer
			Get
				HookCurrency()
				If _cm IsNot Nothing Then Return _cm.Position
				Return If(Count = 0, -1, Math.Min(_position, Count - 1))
			End Get
		End Property

		Private Sub HookCurrency()
			If _cm Is Nothing AndAlso _bindingContextCtrl IsNot Nothing AndAlso _bindingContextCtrl.BindingContext IsNot Nothing Then
				_cm = CType(_bindingContextCtrl.BindingContext(Me), CurrencyManager)
				AddHandler _cm.PositionChanged, AddressOf Currency_PositionChanged
			End If
		End Sub

		Private Sub UnhookCurrency()
			If _cm IsNot Nothing Then RemoveHandler _cm.PositionChanged, AddressOf Currency_PositionChanged
			_cm = Nothing
		End Sub

		Private Sub Currency_PositionChanged(ByVal sender As Object, ByVal e As EventArgs)
			RaiseEvent PositionChanged(Me, New PositionChangeEventArgs(_cm.Position))
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			If IsDefault AndAlso _ds IsNot Nothing Then _ds.DefaultViews(ViewName) = Me
			HookCurrency()
		End Sub

		' ---- list seen by grids, lists and bindings ----

		Private Function ListItem(ByVal index As Integer) As Object
			Return New SimpleTableRow(Item(index), Me)
		End Function

		Private Property IList_Item(ByVal index As Integer) As Object Implements IList.Item
			Get
				Return ListItem(index)
			End Get
			Set(ByVal value As Object)
				Throw New NotSupportedException()
			End Set
		End Property

		Private Function IList_IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
			Dim r As C1DataRow = If(TypeOf value Is SimpleTableRow, CType(value, SimpleTableRow).DataRow, TryCast(value, C1DataRow))
			If r IsNot Nothing Then
				For i As Integer = 0 To Count - 1
					If View(i).Row Is r.Row Then Return i
				Next
			End If
			Return -1
		End Function

		Private Function IList_Contains(ByVal value As Object) As Boolean Implements IList.Contains
			Return IList_IndexOf(value) >= 0
		End Function

		Private Function IList_Add(ByVal value As Object) As Integer Implements IList.Add
			Throw New NotSupportedException()
		End Function

		Private Sub IList_Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
			Throw New NotSupportedException()
		End Sub

		Private Sub IList_Clear() Implements IList.Clear
			Throw New NotSupportedException()
		End Sub

		Private Sub IList_Remove(ByVal value As Object) Implements IList.Remove
			Dim i As Integer = IList_IndexOf(value)
			If i >= 0 Then Delete(i)
		End Sub

		Private Sub IList_RemoveAt(ByVal index As Integer) Implements IList.RemoveAt
			Delete(index)
		End Sub

		Private ReadOnly Property IList_IsFixedSize() As Boolean Implements IList.IsFixedSize
			Get
				Return False
			End Get
		End Property

		Private ReadOnly Property IList_IsReadOnly() As Boolean Implements IList.IsReadOnly
			Get
				Return [ReadOnly]
			End Get
		End Property

		Private Sub ICollection_CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
			For i As Integer = 0 To Count - 1
				array.SetValue(ListItem(i), index + i)
			Next
		End Sub

		Private ReadOnly Property ICollection_IsSynchronized() As Boolean Implements ICollection.IsSynchronized
			Get
				Return False
			End Get
		End Property

		Private ReadOnly Property ICollection_SyncRoot() As Object Implements ICollection.SyncRoot
			Get
				Return Me
			End Get
		End Property

		Private Iterator Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			For i As Integer = 0 To Count - 1
				Yield ListItem(i)
			Next
		End Function

		Private Function IBindingList_AddNew() As Object Implements IBindingList.AddNew
			Return New SimpleTableRow(AddNew(), Me)
		End Function

		Private ReadOnly Property IBindingList_AllowEdit() As Boolean Implements IBindingList.AllowEdit
			Get
				Return Not [ReadOnly]
			End Get
		End Property

		Private ReadOnly Property IBindingList_AllowNew() As Boolean Implements IBindingList.AllowNew
			Get
				Return AllowAddNew AndAlso Not [ReadOnly]
			End Get
		End Property

		Private ReadOnly Property IBindingList_AllowRemove() As Boolean Implements IBindingList.AllowRemove
			Get
				Return AllowDelete AndAlso Not [ReadOnly]
			End Get
		End Property

		Private ReadOnly Property IBindingList_SupportsChangeNotification() As Boolean Implements IBindingList.SupportsChangeNotification
			Get
				Return True
			End Get
		End Property

		Private ReadOnly Property IBindingList_SupportsSearching() As Boolean Implements IBindingList.SupportsSearching
			Get
				Return True
			End Get
		End Property

		Private ReadOnly Property IBindingList_SupportsSorting() As Boolean Implements IBindingList.SupportsSorting
			Get
				Return True
			End Get
		End Property

		Private ReadOnly Property IBindingList_IsSorted() As Boolean Implements IBindingList.IsSorted
			Get
				Return _sort <> ""
			End Get
		End Property

		Private ReadOnly Property IBindingList_SortProperty() As PropertyDescriptor Implements IBindingList.SortProperty
			Get
				If _sort = "" Then Return Nothing
				Dim f As String = _sort.Split(","c)(0).Trim().Split(" "c)(0).Trim("["c, "]"c)
				Return GetItemProperties(Nothing).Find(f, True)
			End Get
		End Property

		Private ReadOnly Property IBindingList_SortDirection() As ListSortDirection Implements IBindingList.SortDirection
			Get
				Return If(_sort.Split(","c)(0).Trim().EndsWith(" DESC", StringComparison.OrdinalIgnoreCase), ListSortDirection.Descending, ListSortDirection.Ascending)
			End Get
		End Property

		Private Sub IBindingList_ApplySort(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection) Implements IBindingList.ApplySort
			Sort = "[" & [property].Name & "]" & If(direction = ListSortDirection.Descending, " DESC", "")
		End Sub

		Private Sub IBindingList_RemoveSort() Implements IBindingList.RemoveSort
			Sort = ""
		End Sub

		Private Function IBindingList_Find(ByVal [property] As PropertyDescriptor, ByVal key As Object) As Integer Implements IBindingList.Find
			For i As Integer = 0 To Count - 1
				If Object.Equals(View(i).Row([property].Name), key) Then Return i
			Next
			Return -1
		End Function

		Private Sub IBindingList_AddIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.AddIndex
		End Sub

		Private Sub IBindingList_RemoveIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.RemoveIndex
		End Sub

		Public Function GetItemProperties(ByVal listAccessors As PropertyDescriptor()) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
			If listAccessors IsNot Nothing AndAlso listAccessors.Length > 0 Then
				Return ParentView(View.Table.ParentRelations(listAccessors(0).Name), Nothing).GetItemProperties(listAccessors.Skip(1).ToArray())
			End If
			Dim props As New List(Of PropertyDescriptor)
			If View IsNot Nothing Then
				For Each col As DataColumn In View.Table.Columns
					props.Add(New FieldDescriptor(Me, col))
				Next
				' A relation "parent - child" of a child view lists the parent row of each item.
				For Each rel As DataRelation In View.Table.ParentRelations
					Dim r As DataRelation = rel
					props.Add(New ListDescriptor(rel.RelationName, GetType(SimpleTableRow), Function(o) ParentView(r, CType(o, SimpleTableRow))))
				Next
			End If
			Return New PropertyDescriptorCollection(props.ToArray())
		End Function

		Public Function GetListName(ByVal listAccessors As PropertyDescriptor()) As String Implements ITypedList.GetListName
			Return ViewName
		End Function

		''' <summary>The parent table view of the relation, limited to the parent of the item current in cm.</summary>
		Friend Function RelatedView(ByVal relationName As String, ByVal cm As CurrencyManager) As C1DataView
			Dim rel As DataRelation = View.Table.ParentRelations(relationName)
			Dim v As C1DataView = ParentView(rel, Nothing)
			Dim follow As EventHandler = Sub() v.RowFilter = If(cm.Position < 0, "0 = 1", ParentView(rel, CType(cm.Current, SimpleTableRow)).RowFilter)
			AddHandler cm.CurrentChanged, follow
			follow(cm, EventArgs.Empty)
			Return v
		End Function

		''' <summary>The parent table view of the relation, limited to the parent of the item.</summary>
		Private Function ParentView(ByVal rel As DataRelation, ByVal item As SimpleTableRow) As C1DataView
			Dim v As New C1DataView With {.DataSet = _ds, .TableViewName = rel.ParentTable.TableName, .ReadOnly = True}
			If item IsNot Nothing Then
				Dim value As Object = item.DataRow.Row(rel.ChildColumns(0))
				v.RowFilter = String.Format(CultureInfo.InvariantCulture, "[{0}] = {1}", rel.ParentColumns(0).ColumnName, If(value Is DBNull.Value, "NULL", value))
			End If
			Return v
		End Function

		''' <summary>A field of the view's items, read and written through their row.</summary>
		Private Class FieldDescriptor
			Inherits PropertyDescriptor

			Private ReadOnly _owner As C1DataView
			Private ReadOnly _column As DataColumn

			Public Sub New(ByVal owner As C1DataView, ByVal column As DataColumn)
				MyBase.New(column.ColumnName, Nothing)
				_owner = owner
				_column = column
			End Sub

			Public Overrides ReadOnly Property ComponentType() As Type
				Get
					Return GetType(SimpleTableRow)
				End Get
			End Property

			Public Overrides ReadOnly Property PropertyType() As Type
				Get
					Return _column.DataType
				End Get
			End Property

			Public Overrides ReadOnly Property IsReadOnly() As Boolean
				Get
					Return _owner.ReadOnly OrElse _column.ReadOnly
				End Get
			End Property

			Public Overrides Function GetValue(ByVal component As Object) As Object
				Return CType(component, SimpleTableRow).DataRow.Row(_column)
			End Function

			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				CType(component, SimpleTableRow).DataRow.Row(_column) = If(value, DBNull.Value)
				OnValueChanged(component, EventArgs.Empty)
			End Sub

			Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
				Return False
			End Function

			Public Overrides Sub ResetValue(ByVal component As Object)
			End Sub

			Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
				Return False
			End Function
		End Class
	End Class


	''' <summary>A property of a list item that is itself a list: a table view or a relation.</summary>
	Friend Class ListDescriptor
		Inherits PropertyDescriptor

		Private ReadOnly _componentType As Type
		Private ReadOnly _getList As Func(Of Object, C1DataView)

		Public Sub New(ByVal name As String, ByVal componentType As Type, ByVal getList As Func(Of Object, C1DataView))
			MyBase.New(name, Nothing)
			_componentType = componentType
			_getList = getList
		End Sub

		Public Overrides ReadOnly Property ComponentType() As Type
			Get
				Return _componentType
			End Get
		End Property

		Public Overrides ReadOnly Property PropertyType() As Type
			Get
				Return GetType(C1DataView)
			End Get
		End Property

		Public Overrides ReadOnly Property IsReadOnly() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Overrides Function GetValue(ByVal component As Object) As Object
			Return _getList(component)
		End Function

		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
		End Sub

		Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
			Return False
		End Function

		Public Overrides Sub ResetValue(ByVal component As Object)
		End Sub

		Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
			Return False
		End Function
	End Class
End Namespace
