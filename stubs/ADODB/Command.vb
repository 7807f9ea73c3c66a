' Stand-in for the ADO library over SQLite: Command with "?" parameters, used as a Recordset source.
Public Class Command
    Public Property ActiveConnection As Connection
    Public Property CommandText As String = ""
    Public ReadOnly Property Parameters As New Parameters

    Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar,
                                    Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                    Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
        ' Keeps only Value; ADO also stores Name, Type, Direction and Size on the Parameter.
        Return New Parameter With {.Value = Value}
    End Function
End Class

Public Class Parameter
    Public Property Value As Object
End Class

Public Class Parameters
    Friend ReadOnly Lista As New List(Of Parameter)

    Public Sub Append(Obj As Parameter)
        Lista.Add(Obj)
    End Sub
End Class
