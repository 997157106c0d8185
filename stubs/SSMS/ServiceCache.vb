' Stand-in for SQL Server Management Studio's service cache and automation objects (a host
' program, not served). EnvDTE's interfaces are answered by proxies that know only the members
' the add-in calls: the active document is the active query window, and inserting at its end
' point appends to its text.
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Microsoft.SqlServer.Management.UI.VSIntegration.Editors

Namespace Microsoft.SqlServer.Management.UI.VSIntegration

    Public NotInheritable Class ServiceCache
        Private Shared ReadOnly _objectExplorer As New ObjectExplorer.ObjectExplorerService
        Private Shared ReadOnly _scriptFactory As New ScriptFactory

        Public Shared Function GetObjectExplorer() As ObjectExplorer.IObjectExplorerService
            Return _objectExplorer
        End Function

        Public Shared ReadOnly Property ScriptFactory As IScriptFactory
            Get
                Return _scriptFactory
            End Get
        End Property

        ''' <summary>The shell's automation object, as handed to an add-in.</summary>
        Public Shared Function CreateDte() As EnvDTE80.DTE2
            Return Proxy(Of EnvDTE80.DTE2)("get_ActiveDocument", Function(args) If(_scriptFactory.ActiveWindow Is Nothing, Nothing, Document(_scriptFactory.ActiveWindow)))
        End Function

        Public Shared Function CreateAddIn() As EnvDTE.AddIn
            Return Proxy(Of EnvDTE.AddIn)(Nothing, Nothing)
        End Function

        Private Shared Function Document(ByVal window As QueryWindow) As EnvDTE.Document
            Dim editPoint As EnvDTE.EditPoint = Proxy(Of EnvDTE.EditPoint)("Insert", Function(args) window.Text.Append(args(0)))
            Dim endPoint As EnvDTE.TextPoint = Proxy(Of EnvDTE.TextPoint)("CreateEditPoint", Function(args) editPoint)
            Dim textDocument As EnvDTE.TextDocument = Proxy(Of EnvDTE.TextDocument)("get_EndPoint", Function(args) endPoint)
            Return Proxy(Of EnvDTE.Document)("Object", Function(args) textDocument)
        End Function

        Private Shared Function Proxy(Of T)(ByVal member As String, ByVal answer As Func(Of Object(), Object)) As T
            Return CType(New MemberProxy(GetType(T), member, answer).GetTransparentProxy(), T)
        End Function

        ''' <summary>Answers one member of an interface; any other member is not implemented.</summary>
        Private Class MemberProxy
            Inherits RealProxy

            Private ReadOnly _member As String
            Private ReadOnly _answer As Func(Of Object(), Object)

            Public Sub New(ByVal type As Type, ByVal member As String, ByVal answer As Func(Of Object(), Object))
                MyBase.New(type)
                _member = member
                _answer = answer
            End Sub

            Public Overrides Function Invoke(ByVal message As IMessage) As IMessage
                Dim methodCall As IMethodCallMessage = CType(message, IMethodCallMessage)
                If methodCall.MethodName <> _member Then
                    Return New ReturnMessage(New NotImplementedException(methodCall.MethodName), methodCall)
                End If
                Dim result As Object = _answer(methodCall.Args)
                If CType(methodCall.MethodBase, System.Reflection.MethodInfo).ReturnType Is GetType(Void) Then result = Nothing
                Return New ReturnMessage(result, Nothing, 0, methodCall.LogicalCallContext, methodCall)
            End Function
        End Class
    End Class

End Namespace
