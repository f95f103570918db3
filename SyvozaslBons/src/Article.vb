Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.ComponentModel

''' <summary>
''' One article (dbo.Article): a model in one colour, size and length. The model screens and the
''' document screens (dcBonsDataContext) share this entity.
''' </summary>
<Table(Name:="dbo.Article")>  _
Public Class Article
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    ''' <summary>
    ''' Maps one dbo.Article row for LINQ to SQL. Each setter raises PropertyChanging before and
    ''' PropertyChanged after a real change, and does nothing when the value is unchanged. The
    ''' StockMag set stays in step through the attach and detach callbacks, which point each stock
    ''' row's Article back at this article. The Model setter updates both sides of the link and
    ''' copies the model's id into _idMod. Once Model has been loaded or assigned, setting idMod
    ''' directly throws, so the key and the reference cannot disagree.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Long
    
    Private _idMod As Integer
    
    Private _idCoul As Integer
    
    Private _idTail As Integer
    
    Private _idLong As System.Nullable(Of Integer)
    
    Private _dernierPA As Decimal
    
    Private _codeB_EAN As String
    
    Private _StockMag As EntitySet(Of Invent.StockMag)
    
    Private _Model As EntityRef(Of Model)
    
    Public Sub New()
        MyBase.New
        ' EntitySet calls these two delegates when a stock row is added to or removed from the
        ' set, and they set or clear that row's back reference.
        Me._StockMag = New EntitySet(Of Invent.StockMag)(AddressOf Me.attach_StockMag, AddressOf Me.detach_StockMag)
        Me._Model = New EntityRef(Of Model)()
    End Sub
    
    ''' <summary>
    ''' The database generates the key, and AutoSync.OnInsert reads it back into _id after an
    ''' insert.
    ''' </summary>
    <Column(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idMod", DbType:="Int NOT NULL")>  _
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set
            If ((Me._idMod = value)  _
                        = false) Then
                ' Once the Model reference is loaded or assigned, the key can only change through
                ' the Model property; writing idMod here would leave the two out of step.
                If Me._Model.HasLoadedOrAssignedValue Then
                    Throw New ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idMod = value
                Me.SendPropertyChanged("idMod")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idCoul", DbType:="Int NOT NULL")>  _
    Public Property idCoul() As Integer
        Get
            Return Me._idCoul
        End Get
        Set
            If ((Me._idCoul = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idCoul = value
                Me.SendPropertyChanged("idCoul")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idTail", DbType:="Int NOT NULL")>  _
    Public Property idTail() As Integer
        Get
            Return Me._idTail
        End Get
        Set
            If ((Me._idTail = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idTail = value
                Me.SendPropertyChanged("idTail")
            End If
        End Set
    End Property
    
    <Column(Storage:="_idLong", DbType:="Int")>  _
    Public Property idLong() As System.Nullable(Of Integer)
        Get
            Return Me._idLong
        End Get
        Set
            ' Nullable Equals counts two empty values as equal, so setting Nothing over Nothing
            ' raises no events, where a plain = comparison would yield Nothing instead of True.
            If (Me._idLong.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idLong = value
                Me.SendPropertyChanged("idLong")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The last purchase price paid for the article.
    ''' </summary>
    <Column(Storage:="_dernierPA", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property dernierPA() As Decimal
        Get
            Return Me._dernierPA
        End Get
        Set
            If ((Me._dernierPA = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._dernierPA = value
                Me.SendPropertyChanged("dernierPA")
            End If
        End Set
    End Property
    
    <Column(Storage:="_codeB_EAN", DbType:="VarChar(15)")>  _
    Public Property codeB_EAN() As String
        Get
            Return Me._codeB_EAN
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side, so a null code compared
            ' with a null value counts as unchanged.
            If (String.Equals(Me._codeB_EAN, value) = false) Then
                Me.SendPropertyChanging
                Me._codeB_EAN = value
                Me.SendPropertyChanged("codeB_EAN")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The article's stock row in each shop. Invent.StockMag keeps this list in step under this name.
    ''' </summary>
    <Association(Name:="Article_StockMag", Storage:="_StockMag", ThisKey:="id", OtherKey:="idArt")>  _
    Public Property StockMag() As EntitySet(Of Invent.StockMag)
        Get
            Return Me._StockMag
        End Get
        Set
            ' Assign replaces the contents of the existing set rather than the set itself, so the
            ' attach and detach callbacks run for each row moved in or out.
            Me._StockMag.Assign(value)
        End Set
    End Property
    
    <Association(Name:="Model_Article", Storage:="_Model", ThisKey:="idMod", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Model() As Model
        Get
            Return Me._Model.Entity
        End Get
        Set
            Dim previousValue As Model = Me._Model.Entity
            ' The second test also lets the same value through when the reference was never
            ' loaded, so a first assignment, even of Nothing, still marks it as assigned.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Model.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If (Not (previousValue) Is Nothing) Then
                    ' The reference is emptied before the old model's list is changed, so the
                    ' article no longer points at that model while it is removed from it.
                    Me._Model.Entity = Nothing
                    previousValue.Articles.Remove(Me)
                End If
                Me._Model.Entity = value
                If (Not (value) Is Nothing) Then
                    value.Articles.Add(Me)
                    ' _idMod is written directly because the idMod setter would throw now that the
                    ' reference is assigned. Example: moving from model 12 to model 30 removes the
                    ' article from 12's Articles, adds it to 30's and sets _idMod to 30; clearing
                    ' Model sets it to 0.
                    Me._idMod = value.id
                Else
                    Me._idMod = 0
                End If
                Me.SendPropertyChanged("Model")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        ' The check skips building the event arguments when nobody listens.
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    Private Sub attach_StockMag(ByVal entity As Invent.StockMag)
        ' PropertyChanging is raised on the article before the stock row is repointed, so
        ' listeners see the article as changing too.
        Me.SendPropertyChanging
        entity.Article = Me
    End Sub
    
    Private Sub detach_StockMag(ByVal entity As Invent.StockMag)
        Me.SendPropertyChanging
        entity.Article = Nothing
    End Sub
End Class
