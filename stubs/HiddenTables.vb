' STAND-IN for the hidden string and constant tables. The encoded tables that these calls read
' are not part of the sources and are not decoded here: every read yields no value (an empty
' string, 0, Double.NaN, False, Nothing or Date.MinValue) and every Sub does nothing. Whatever
' needs one of these hidden values does not work, and is left so.
Namespace Global.Instances

    Friend NotInheritable Class StringTable
        Public Shared Function ReadString(ByVal offset As Integer) As String
            Return String.Empty
        End Function
    End Class

    Friend NotInheritable Class ConstantTable
        Public Shared Function ReadInt32(ByVal offset As Integer) As Integer
            Return 0
        End Function

        Public Shared Function ReadDouble(ByVal offset As Integer) As Double
            Return Double.NaN
        End Function
    End Class

    Friend NotInheritable Class SingletonHolder004
        Public Shared Sub Invoke(ByVal source As String, ByVal message As String, ByVal type As System.Diagnostics.EventLogEntryType)
        End Sub
    End Class

    Friend NotInheritable Class SingletonHolder015
        Public Shared Function Invoke() As Date
            Return Date.MinValue
        End Function
    End Class

    Friend NotInheritable Class SingletonHolder046
        Public Shared Function Invoke(ByVal source As String) As Boolean
            Return False
        End Function
    End Class

    Friend NotInheritable Class SingletonHolder126
        Public Shared Function Invoke() As Object
            Return Nothing
        End Function
    End Class

    Friend NotInheritable Class InstanceHolder28
        Public Shared Function Invoke(ByVal value As Object) As String
            Return String.Empty
        End Function
    End Class

    Friend NotInheritable Class InstanceHolder29
        Public Shared Sub Invoke(ByVal source As String, ByVal logName As String)
        End Sub
    End Class

    Friend NotInheritable Class goMsg
        Public Shared Function getMessage(ByVal offset As Integer) As String
            Return String.Empty
        End Function
    End Class

End Namespace
