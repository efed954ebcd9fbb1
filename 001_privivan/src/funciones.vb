Option Strict On
Public Module Funciones

    Public Enum enumObjectType
        StrType = 0
        IntType = 1
        DblType = 2
    End Enum

    ''' <summary>
    ''' Replaces DBNull with "", 0 or 0.0 according to ObjectType. Any other value, including
    ''' Nothing, is returned unchanged. For example, CheckDBNull(DBNull.Value, IntType) returns a
    ''' boxed Integer 0.
    ''' </summary>
    Function CheckDBNull(ByVal obj As Object, Optional ByVal ObjectType As enumObjectType = enumObjectType.StrType) As Object
        Dim objRet As Object = obj
        If ObjectType = enumObjectType.StrType And IsDBNull(obj) Then
            objRet = ""
        ElseIf ObjectType = enumObjectType.IntType And IsDBNull(obj) Then
            objRet = 0
        ElseIf ObjectType = enumObjectType.DblType And IsDBNull(obj) Then
            objRet = 0.0
        End If
        Return objRet
    End Function

    ''' <summary>
    ''' Lets a SqlParameter map DbType to SqlDbType. For example, GetType(String) gives the name
    ''' "String", then DbType.String, then NVarChar, which is returned as VarChar.
    ''' </summary>
    Public Function GetDBType(ByVal theType As System.Type) As SqlDbType
        GetDBType = Nothing
        Dim p As System.Data.SqlClient.SqlParameter, vReturn As System.Data.SqlDbType
        p = New System.Data.SqlClient.SqlParameter()
        Dim tc As System.ComponentModel.TypeConverter
        tc = System.ComponentModel.TypeDescriptor.GetConverter(p.DbType)
        ' Both branches convert the type's short Name. Only the Else branch catches a failed
        ' conversion and rethrows it as an ArgumentException naming the full type.
        If tc.CanConvertFrom(theType) Then
            p.DbType = CType(tc.ConvertFrom(theType.Name), DbType)
        Else
            Try
                '## In case the above fails.
                p.DbType = CType(tc.ConvertFrom(theType.Name), DbType)
            Catch ex As Exception
                Throw New ArgumentException("No database type matches " & theType.FullName & ".", "theType", ex)
            End Try
        End If
        ' NVarChar is reported as VarChar; every other mapping is returned as the parameter
        ' computed it.
        If p.SqlDbType = SqlDbType.NVarChar Then
            GetDBType = SqlDbType.VarChar
        Else
            GetDBType = p.SqlDbType
        End If
    End Function

End Module
