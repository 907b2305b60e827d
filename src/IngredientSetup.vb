Imports System.Data.OleDb
Imports LiveLineD20
Public Class IngredientSetup
    Private _KeyAutoID As String
    Private _IngredientSetupAutoID As String
    Private _ItemMAutoID As String
    Private _ItemDAutoID As String
    Private _SubItemID As Integer
    Private _ReferenceID As String
    Private _IngredientQuantity As Double
    Private _UOMID As Integer
    Private _UnitPrice As Double
    Private _AuthenticationSignature As String
    Private _IsDeleted As Integer
    Public Property IngredientSetupAutoID() As String
        Get
            Return _IngredientSetupAutoID
        End Get
        Set(ByVal Value As String)
            _IngredientSetupAutoID = Value
        End Set
    End Property
    Public Property ItemMAutoID() As String
        Get
            Return _ItemMAutoID
        End Get
        Set(ByVal Value As String)
            _ItemMAutoID = Value
        End Set
    End Property
    Public Property ItemDAutoID() As String
        Get
            Return _ItemDAutoID
        End Get
        Set(ByVal Value As String)
            _ItemDAutoID = Value
        End Set
    End Property
    Public Property SubItemID() As Integer
        Get
            Return _SubItemID
        End Get
        Set(ByVal Value As Integer)
            _SubItemID = Value
        End Set
    End Property
    Public Property ReferenceID() As String
        Get
            Return _ReferenceID
        End Get
        Set(ByVal Value As String)
            _ReferenceID = Value
        End Set
    End Property
    Public Property IngredientQuantity() As Double
        Get
            Return _IngredientQuantity
        End Get
        Set(ByVal Value As Double)
            _IngredientQuantity = Value
        End Set
    End Property
    Public Property UOMID() As Integer
        Get
            Return _UOMID
        End Get
        Set(ByVal Value As Integer)
            _UOMID = Value
        End Set
    End Property
    Public Property UnitPrice() As Double
        Get
            Return _UnitPrice
        End Get
        Set(ByVal Value As Double)
            _UnitPrice = Value
        End Set
    End Property
    Public Property AuthenticationSignature() As String
        Get
            Return _AuthenticationSignature
        End Get
        Set(ByVal Value As String)
            _AuthenticationSignature = Value
        End Set
    End Property
    Public Property IsDeleted() As Integer
        Get
            Return _IsDeleted
        End Get
        Set(ByVal Value As Integer)
            _IsDeleted = Value
        End Set
    End Property
    ''' <summary>
    ''' Loads at most one row whose IngredientSetupAutoID matches the key and whose IsDeleted is 0.
    ''' Single quotes in the key are doubled so they stay inside the SQL string literal; for
    ''' example, O'Brien becomes 'O''Brien'. When no row matches, the fields are cleared, so a later
    ''' Update inserts a new row instead of updating one.
    ''' </summary>
    Public Sub New(ByVal KeyAutoID As String)
        Try
            Dim dr As Common.DbDataReader
            Dim SQL As String = "SELECT TOP 1 * FROM tblIngredientSetup WHERE IngredientSetupAutoID = '" & Replace(KeyAutoID, "'", "''") & "' AND IsDeleted=0"
            dr = DB.LoadDataReader(SQL)
            ' The reader is closed on both branches, after SetValues has copied the row or before
            ' ResetValues runs.
            If dr.Read() Then
                SetValues(dr)
                dr.Close()
            Else
                dr.Close()
                Call ResetValues()
            End If
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current row into the fields. Text columns have each apostrophe swapped for the
    ''' acute accent ´, so the values can be put straight into the SQL that Update builds without
    ''' breaking its quoting.
    ''' </summary>
    Private Sub SetValues(ByVal _Reader As Common.DbDataReader)
        Try
            With _Reader
                _IngredientSetupAutoID = .Item("IngredientSetupAutoID").ToString.Replace("'", "´")
                _ItemMAutoID = .Item("ItemMAutoID").ToString.Replace("'", "´")
                _ItemDAutoID = .Item("ItemDAutoID").ToString.Replace("'", "´")
                ' Val reads the leading numeric part of the value with a period as the decimal
                ' separator, so a stored 2.5 gives 2.5 here.
                _SubItemID = Val(.Item("SubItemID"))
                _ReferenceID = .Item("ReferenceID").ToString.Replace("'", "´")
                _IngredientQuantity = Val(.Item("IngredientQuantity"))
                _UOMID = Val(.Item("UOMID"))
                _UnitPrice = Val(.Item("UnitPrice"))
                _AuthenticationSignature = .Item("AuthenticationSignature").ToString.Replace("'", "´")
                ' Unlike the other numeric columns, this one skips Val and relies on an implicit
                ' conversion to Integer.
                _IsDeleted = .Item("IsDeleted")
            End With
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub
    ''' <summary>
    ''' The string fields become Nothing, which Update treats as the mark of a new record. The
    ''' numeric fields assigned Nothing take their default of 0.
    ''' </summary>
    Private Sub ResetValues()
        Try
            _IngredientSetupAutoID = Nothing
            _ItemMAutoID = Nothing
            _ItemDAutoID = Nothing
            _SubItemID = Nothing
            _ReferenceID = Nothing
            _IngredientQuantity = Nothing
            _UOMID = Nothing
            _UnitPrice = Nothing
            _AuthenticationSignature = Nothing
            _IsDeleted = 0
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Cleans the text fields, then builds an INSERT when the key is Nothing or empty and an UPDATE
    ''' otherwise, and runs the single statement it chose.
    ''' </summary>
    Public Sub Update()
        Try
            ' In VB, comparing a String to Nothing is also true for "", so each Replace runs only
            ' on a non-empty value.
            If Not _IngredientSetupAutoID = Nothing Then
                _IngredientSetupAutoID = _IngredientSetupAutoID.ToString.Replace("'", "´")
            End If
            If Not _ItemMAutoID = Nothing Then
                _ItemMAutoID = _ItemMAutoID.ToString.Replace("'", "´")
            End If
            If Not _ItemDAutoID = Nothing Then
                _ItemDAutoID = _ItemDAutoID.ToString.Replace("'", "´")
            End If
            If Not _ReferenceID = Nothing Then
                _ReferenceID = _ReferenceID.ToString.Replace("'", "´")
            End If
            If Not _AuthenticationSignature = Nothing Then
                _AuthenticationSignature = _AuthenticationSignature.ToString.Replace("'", "´")
            End If
            Dim SQL As String = Nothing
            ' A new record gets a fresh GUID as its key. The GUID is stored in the field, so
            ' calling Update again on the same object updates that row instead of inserting a
            ' second one.
            If _IngredientSetupAutoID = Nothing Then
                _IngredientSetupAutoID = System.Guid.NewGuid.ToString()
                ' Doubles are written with InvariantCulture, so 1.5 always appears as 1.5 and
                ' never as 1,5 under a comma-decimal locale. Integers are added with the default
                ' conversion, and IsDeleted is written quoted as text.
                SQL = "INSERT INTO [tblIngredientSetup](IngredientSetupAutoID,ItemMAutoID,ItemDAutoID,SubItemID,ReferenceID,IngredientQuantity,UOMID,UnitPrice,AuthenticationSignature,IsDeleted) VALUES(" & _
                    "'" & _IngredientSetupAutoID & "'" & _
                    ",'" & _ItemMAutoID & "'" & _
                    ",'" & _ItemDAutoID & "'" & _
                    "," & _SubItemID & _
                    ",'" & _ReferenceID & "'" & _
                    "," & _IngredientQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                    "," & _UOMID & _
                    "," & _UnitPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                    ",'" & _AuthenticationSignature & "'" & _
                    ",'" & _IsDeleted & "'" & _
                    ")"
            Else
                ' The SET clause rewrites the key with its own value. The WHERE clause matches on
                ' the key alone and, unlike the constructor, does not check IsDeleted.
                SQL = "UPDATE [tblIngredientSetup] SET " & _
                    "IngredientSetupAutoID='" & _IngredientSetupAutoID & "'" & _
                    ",ItemMAutoID='" & _ItemMAutoID & "'" & _
                    ",ItemDAutoID='" & _ItemDAutoID & "'" & _
                    ",SubItemID=" & _SubItemID & _
                    ",ReferenceID='" & _ReferenceID & "'" & _
                    ",IngredientQuantity=" & _IngredientQuantity.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                    ",UOMID=" & _UOMID & _
                    ",UnitPrice=" & _UnitPrice.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                    ",AuthenticationSignature='" & _AuthenticationSignature & "'" & _
                    ",IsDeleted='" & _IsDeleted & "'" & _
                    " WHERE IngredientSetupAutoID = '" & _IngredientSetupAutoID & "'"
            End If
            DB.Execute(SQL)
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

    ''' <summary>
    ''' Marks the row as deleted by setting IsDeleted to 1 instead of removing it, so the
    ''' constructor no longer finds it. It acts on the argument, not on this object's fields. With
    ''' no Try block here, an exception from the statement reaches the caller.
    ''' </summary>
    Public Sub Delete(ByVal KeyAutoID As String)
        Dim SQL As String = "UPDATE tblIngredientSetup SET IsDeleted=1 WHERE IngredientSetupAutoID = '" & Replace(KeyAutoID, "'", "''") & "'"
        DB.Execute(SQL)

    End Sub

    ''' <summary>
    ''' Fills the three ByRef outputs from the first row of the query text that
    ''' LoadQuery.GetQuery(25) returns. The varItemDAutoID placeholder is replaced with the item id,
    ''' with its quotes doubled. If the query returns no row, the outputs keep the values the caller
    ''' passed in.
    ''' </summary>
    Public Sub GetInhouseCost(ByVal sItemAutoID As String, ByRef FoodCost As Double, ByRef Favorite As Boolean, ByRef ShelfLife As Integer)
        Dim dr As Common.DbDataReader
        Dim MySQL As String
        Try
            MySQL = LoadQuery.GetQuery(25)
            MySQL = MySQL.Replace("varItemDAutoID", sItemAutoID.ToString().Replace("'", "''"))
            dr = DB.LoadDataReader(MySQL)
            If dr.Read Then
                ' The value goes through Val, then to a string, then back to the output's type by
                ' implicit conversion.
                FoodCost = Val(dr.Item("FoodCost")).ToString
                ' IsFavorite is converted implicitly to Boolean.
                Favorite = dr.Item("IsFavorite")
                ShelfLife = Val(dr.Item("ShelfLife")).ToString
            End If
            dr.Close()
        Catch ex As Exception
            ShowError(Err())
        End Try
    End Sub

End Class
