''' <summary>
''' Keeps the add-in instance in a shared field for code that holds no reference to it. While a
''' value is stored, the setter keeps that first value, and any later assignment throws
''' NotSupportedException.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class Globals

    Private Shared _DEXAddIn2003 As Global.DiagramEX2003.DEXAddIn2003

    Friend Shared Property DEXAddIn2003() As Global.DiagramEX2003.DEXAddIn2003
        Get
            Return _DEXAddIn2003
        End Get
        Set(ByVal value As Global.DiagramEX2003.DEXAddIn2003)
            If _DEXAddIn2003 Is Nothing Then
                _DEXAddIn2003 = value
            Else
                Throw New NotSupportedException()
            End If
        End Set
    End Property

End Class
