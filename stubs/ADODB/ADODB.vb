' Stand-in for ADODB (Microsoft ActiveX Data Objects, a COM library), which cannot be had here: no COM.
' Only SqlJob*.vb use it, and nothing in the program reaches SqlJob; this is the compile surface of what
' SqlJob calls: opening, executing, reading fields and writing say that ADODB is not available; EOF is
' True, State is closed, and MoveNext, MoveFirst and Close do nothing.
Namespace Global.ADODB

    Public Enum SchemaEnum
        adSchemaColumns = 4
        adSchemaTables = 20
        adSchemaPrimaryKeys = 28
    End Enum

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockReadOnly = 1
        adLockOptimistic = 3
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
    End Enum

    Friend Module Absent
        Friend Function Erreur() As Exception
            Return New NotSupportedException("ADODB (COM) n'est pas disponible sur cette machine.")
        End Function
    End Module

    Public Class Connection
        Public Property ConnectionString As String
        Public ReadOnly Property State As Integer
        Public Sub Open()
            Throw Erreur()
        End Sub
        Public Sub Close()
        End Sub
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing) As Recordset
            Throw Erreur()
        End Function
        Public Function OpenSchema(ByVal Schema As SchemaEnum, Optional ByVal Restrictions As Object = Nothing) As Recordset
            Throw Erreur()
        End Function
    End Class

    Public Class Recordset
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenDynamic, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly)
            Throw Erreur()
        End Sub
        Public ReadOnly Property EOF As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property Fields As Fields
            Get
                Throw Erreur()
            End Get
        End Property
        Public Sub MoveNext()
        End Sub
        Public Sub MoveFirst()
        End Sub
        Public Sub AddNew()
            Throw Erreur()
        End Sub
        Public Sub Update()
            Throw Erreur()
        End Sub
        Public Sub Close()
        End Sub
    End Class

    Public MustInherit Class Fields
        Public MustOverride ReadOnly Property Count As Integer
        Default Public MustOverride ReadOnly Property Item(ByVal Index As Object) As Field
    End Class

    Public MustInherit Class Field
        Public MustOverride ReadOnly Property Name As String
        Public MustOverride Property Value As Object
    End Class

End Namespace
