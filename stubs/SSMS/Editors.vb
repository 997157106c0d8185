' Stand-in for SQL Server Management Studio's query editors (a host program, not served): the
' script factory opens query windows, which hold their text.
Namespace Microsoft.SqlServer.Management.UI.VSIntegration.Editors

    Public Enum ScriptType
        Sql
    End Enum

    Public Class UIConnectionInfo
        Public Property ConnectionString As String
    End Class

    Public Class CurrentlyActiveWndConnectionInfo
        Public ReadOnly Property UIConnectionInfo As UIConnectionInfo

        Public Sub New(ByVal connection As UIConnectionInfo)
            UIConnectionInfo = connection
        End Sub
    End Class

    Public Interface IScriptFactory
        ReadOnly Property CurrentlyActiveWndConnectionInfo As CurrentlyActiveWndConnectionInfo
        Sub CreateNewBlankScript(ByVal scriptType As ScriptType, ByVal connection As UIConnectionInfo, ByVal dbConnection As System.Data.IDbConnection)
    End Interface

    Public Class QueryWindow
        Public ReadOnly Property Connection As UIConnectionInfo
        Public ReadOnly Property Text As New StringBuilder

        Public Sub New(ByVal connection As UIConnectionInfo)
            Me.Connection = connection
        End Sub
    End Class

    Public Class ScriptFactory
        Implements IScriptFactory

        Public ReadOnly Property Windows As New List(Of QueryWindow)
        Public Property ActiveWindow As QueryWindow

        Public ReadOnly Property CurrentlyActiveWndConnectionInfo As CurrentlyActiveWndConnectionInfo Implements IScriptFactory.CurrentlyActiveWndConnectionInfo
            Get
                Return New CurrentlyActiveWndConnectionInfo(If(ActiveWindow Is Nothing, Nothing, ActiveWindow.Connection))
            End Get
        End Property

        ''' <summary>Opens a new empty query window and makes it the active one.</summary>
        Public Sub CreateNewBlankScript(ByVal scriptType As ScriptType, ByVal connection As UIConnectionInfo, ByVal dbConnection As System.Data.IDbConnection) Implements IScriptFactory.CreateNewBlankScript
            ' scriptType and dbConnection are ignored in this stub, which only records a new
            ' QueryWindow in Windows; SQL Server Management Studio opens a query editor window in
            ' the shell.
            ActiveWindow = New QueryWindow(connection)
            Windows.Add(ActiveWindow)
        End Sub
    End Class

End Namespace
